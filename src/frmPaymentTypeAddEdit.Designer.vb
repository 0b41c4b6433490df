Partial Class frmPaymentTypeAddEdit
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Appearance1 = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPaymentTypeAddEdit))
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance2 As Infragistics.Win.Appearance
        Appearance2 = New Infragistics.Win.Appearance
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txtFriPaidBreak = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel34 = New Infragistics.Win.Misc.UltraLabel
        Me.txtFriBreakApply = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel26 = New Infragistics.Win.Misc.UltraLabel
        Me.chkFriCompulsory = New System.Windows.Forms.CheckBox
        Me.txtFriDefaultBreak = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel
        Me.txtFriTwoHalf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel
        Me.txtFriNormal = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel
        Me.txtFriOneHalf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtFriTwo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtPubPaidBreak = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel37 = New Infragistics.Win.Misc.UltraLabel
        Me.txtPublicBreakApply = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel27 = New Infragistics.Win.Misc.UltraLabel
        Me.chkPublicCompulsory = New System.Windows.Forms.CheckBox
        Me.txtPublicDefaultBreak = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel28 = New Infragistics.Win.Misc.UltraLabel
        Me.txtPublicTwoHalf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.txtPublicNormal = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel
        Me.txtPublicOneHalf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtPublicTwo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtSunPaidBreak = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel36 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSunBreakApply = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel
        Me.chkSunCompulsory = New System.Windows.Forms.CheckBox
        Me.txtSunDefaultBreak = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSunTwoHalf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSunNormal = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSunOneHalf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtSunTwo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtSatPaidBreak = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel35 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSatBreakApply = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel31 = New Infragistics.Win.Misc.UltraLabel
        Me.chkSatCompulsory = New System.Windows.Forms.CheckBox
        Me.txtSatDefaultBreak = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel32 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSatTwoHalf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSatNormal = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSatOneHalf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtSatTwo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel
        Me.txtMYOB = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtPaidBreak = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel33 = New Infragistics.Win.Misc.UltraLabel
        Me.txtBreakApply = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel29 = New Infragistics.Win.Misc.UltraLabel
        Me.chkCompulsory = New System.Windows.Forms.CheckBox
        Me.txtDefaultBreak = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel30 = New Infragistics.Win.Misc.UltraLabel
        Me.txtTwoHalf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtNormal = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.txtHalf = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtTwo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.txtFixHours = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel38 = New Infragistics.Win.Misc.UltraLabel
        Me.txtFriFixHours = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel39 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSatFixHours = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel40 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSunFixHours = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel41 = New Infragistics.Win.Misc.UltraLabel
        Me.txtPubFixHours = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel42 = New Infragistics.Win.Misc.UltraLabel
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.txtFriPaidBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFriBreakApply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFriDefaultBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFriTwoHalf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFriNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFriOneHalf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFriTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.txtPubPaidBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPublicBreakApply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPublicDefaultBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPublicTwoHalf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPublicNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPublicOneHalf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPublicTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.txtSunPaidBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSunBreakApply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSunDefaultBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSunTwoHalf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSunNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSunOneHalf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSunTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.txtSatPaidBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSatBreakApply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSatDefaultBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSatTwoHalf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSatNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSatOneHalf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSatTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtMYOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtPaidBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBreakApply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTwoHalf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHalf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFixHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFriFixHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSatFixHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSunFixHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPubFixHours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'SplitContainer1
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        'SplitContainer1.Panel1
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        'SplitContainer1.Panel2
        Me.SplitContainer1.Panel2.Controls.Add(Me.UltraExplorerBar1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1226, 651)
        Me.SplitContainer1.SplitterDistance = 1021
        Me.SplitContainer1.TabIndex = 0
        'GroupBox6
        Me.GroupBox6.Controls.Add(Me.txtFriFixHours)
        Me.GroupBox6.Controls.Add(Me.UltraLabel39)
        Me.GroupBox6.Controls.Add(Me.txtFriPaidBreak)
        Me.GroupBox6.Controls.Add(Me.UltraLabel34)
        Me.GroupBox6.Controls.Add(Me.txtFriBreakApply)
        Me.GroupBox6.Controls.Add(Me.UltraLabel26)
        Me.GroupBox6.Controls.Add(Me.chkFriCompulsory)
        Me.GroupBox6.Controls.Add(Me.txtFriDefaultBreak)
        Me.GroupBox6.Controls.Add(Me.UltraLabel24)
        Me.GroupBox6.Controls.Add(Me.txtFriTwoHalf)
        Me.GroupBox6.Controls.Add(Me.UltraLabel18)
        Me.GroupBox6.Controls.Add(Me.UltraLabel19)
        Me.GroupBox6.Controls.Add(Me.txtFriNormal)
        Me.GroupBox6.Controls.Add(Me.UltraLabel20)
        Me.GroupBox6.Controls.Add(Me.txtFriOneHalf)
        Me.GroupBox6.Controls.Add(Me.txtFriTwo)
        Me.GroupBox6.Controls.Add(Me.UltraLabel21)
        Me.GroupBox6.Location = New System.Drawing.Point(344, 97)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(328, 266)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Friday"
        'txtFriPaidBreak
        Me.txtFriPaidBreak.Location = New System.Drawing.Point(172, 202)
        Me.txtFriPaidBreak.Name = "txtFriPaidBreak"
        Me.txtFriPaidBreak.Size = New System.Drawing.Size(138, 21)
        Me.txtFriPaidBreak.TabIndex = 35
        'UltraLabel34
        Me.UltraLabel34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel34.Location = New System.Drawing.Point(6, 204)
        Me.UltraLabel34.Name = "UltraLabel34"
        Me.UltraLabel34.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel34.TabIndex = 36
        Me.UltraLabel34.Text = "Paid Break :"
        'txtFriBreakApply
        Me.txtFriBreakApply.Location = New System.Drawing.Point(172, 152)
        Me.txtFriBreakApply.Name = "txtFriBreakApply"
        Me.txtFriBreakApply.Size = New System.Drawing.Size(138, 21)
        Me.txtFriBreakApply.TabIndex = 5
        'UltraLabel26
        Me.UltraLabel26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel26.Location = New System.Drawing.Point(6, 154)
        Me.UltraLabel26.Name = "UltraLabel26"
        Me.UltraLabel26.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel26.TabIndex = 25
        Me.UltraLabel26.Text = "Break Apply After Hrs :"
        'chkFriCompulsory
        Me.chkFriCompulsory.AutoSize = True
        Me.chkFriCompulsory.Location = New System.Drawing.Point(172, 179)
        Me.chkFriCompulsory.Name = "chkFriCompulsory"
        Me.chkFriCompulsory.Size = New System.Drawing.Size(80, 17)
        Me.chkFriCompulsory.TabIndex = 6
        Me.chkFriCompulsory.Text = "Compulsory"
        Me.chkFriCompulsory.UseVisualStyleBackColor = True
        'txtFriDefaultBreak
        Me.txtFriDefaultBreak.Location = New System.Drawing.Point(172, 125)
        Me.txtFriDefaultBreak.Name = "txtFriDefaultBreak"
        Me.txtFriDefaultBreak.Size = New System.Drawing.Size(138, 21)
        Me.txtFriDefaultBreak.TabIndex = 4
        'UltraLabel24
        Me.UltraLabel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel24.Location = New System.Drawing.Point(6, 127)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel24.TabIndex = 22
        Me.UltraLabel24.Text = "Default Break :"
        'txtFriTwoHalf
        Me.txtFriTwoHalf.Location = New System.Drawing.Point(172, 98)
        Me.txtFriTwoHalf.Name = "txtFriTwoHalf"
        Me.txtFriTwoHalf.Size = New System.Drawing.Size(138, 21)
        Me.txtFriTwoHalf.TabIndex = 3
        'UltraLabel18
        Me.UltraLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel18.Location = New System.Drawing.Point(6, 100)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel18.TabIndex = 15
        Me.UltraLabel18.Text = "Two- Half Times Hours :"
        'UltraLabel19
        Me.UltraLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel19.Location = New System.Drawing.Point(6, 21)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel19.TabIndex = 2
        Me.UltraLabel19.Text = "Normal Hours :"
        'txtFriNormal
        Me.txtFriNormal.Location = New System.Drawing.Point(172, 19)
        Me.txtFriNormal.Name = "txtFriNormal"
        Me.txtFriNormal.Size = New System.Drawing.Size(138, 21)
        Me.txtFriNormal.TabIndex = 0
        'UltraLabel20
        Me.UltraLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel20.Location = New System.Drawing.Point(6, 46)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel20.TabIndex = 11
        Me.UltraLabel20.Text = "One and Half Hours :"
        'txtFriOneHalf
        Me.txtFriOneHalf.Location = New System.Drawing.Point(172, 44)
        Me.txtFriOneHalf.Name = "txtFriOneHalf"
        Me.txtFriOneHalf.Size = New System.Drawing.Size(138, 21)
        Me.txtFriOneHalf.TabIndex = 1
        'txtFriTwo
        Me.txtFriTwo.Location = New System.Drawing.Point(172, 71)
        Me.txtFriTwo.Name = "txtFriTwo"
        Me.txtFriTwo.Size = New System.Drawing.Size(138, 21)
        Me.txtFriTwo.TabIndex = 2
        'UltraLabel21
        Me.UltraLabel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel21.Location = New System.Drawing.Point(6, 73)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel21.TabIndex = 13
        Me.UltraLabel21.Text = "Two Times Hours :"
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.txtPubFixHours)
        Me.GroupBox5.Controls.Add(Me.UltraLabel42)
        Me.GroupBox5.Controls.Add(Me.txtPubPaidBreak)
        Me.GroupBox5.Controls.Add(Me.UltraLabel37)
        Me.GroupBox5.Controls.Add(Me.txtPublicBreakApply)
        Me.GroupBox5.Controls.Add(Me.UltraLabel27)
        Me.GroupBox5.Controls.Add(Me.chkPublicCompulsory)
        Me.GroupBox5.Controls.Add(Me.txtPublicDefaultBreak)
        Me.GroupBox5.Controls.Add(Me.UltraLabel28)
        Me.GroupBox5.Controls.Add(Me.txtPublicTwoHalf)
        Me.GroupBox5.Controls.Add(Me.UltraLabel17)
        Me.GroupBox5.Controls.Add(Me.UltraLabel13)
        Me.GroupBox5.Controls.Add(Me.txtPublicNormal)
        Me.GroupBox5.Controls.Add(Me.UltraLabel15)
        Me.GroupBox5.Controls.Add(Me.txtPublicOneHalf)
        Me.GroupBox5.Controls.Add(Me.txtPublicTwo)
        Me.GroupBox5.Controls.Add(Me.UltraLabel16)
        Me.GroupBox5.Location = New System.Drawing.Point(344, 369)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(328, 266)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Public Holidays"
        'txtPubPaidBreak
        Me.txtPubPaidBreak.Location = New System.Drawing.Point(172, 202)
        Me.txtPubPaidBreak.Name = "txtPubPaidBreak"
        Me.txtPubPaidBreak.Size = New System.Drawing.Size(138, 21)
        Me.txtPubPaidBreak.TabIndex = 37
        'UltraLabel37
        Me.UltraLabel37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel37.Location = New System.Drawing.Point(6, 204)
        Me.UltraLabel37.Name = "UltraLabel37"
        Me.UltraLabel37.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel37.TabIndex = 38
        Me.UltraLabel37.Text = "Paid Break :"
        'txtPublicBreakApply
        Me.txtPublicBreakApply.Location = New System.Drawing.Point(172, 152)
        Me.txtPublicBreakApply.Name = "txtPublicBreakApply"
        Me.txtPublicBreakApply.Size = New System.Drawing.Size(138, 21)
        Me.txtPublicBreakApply.TabIndex = 5
        'UltraLabel27
        Me.UltraLabel27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel27.Location = New System.Drawing.Point(6, 154)
        Me.UltraLabel27.Name = "UltraLabel27"
        Me.UltraLabel27.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel27.TabIndex = 27
        Me.UltraLabel27.Text = "Break Apply After Hrs :"
        'chkPublicCompulsory
        Me.chkPublicCompulsory.AutoSize = True
        Me.chkPublicCompulsory.Location = New System.Drawing.Point(172, 179)
        Me.chkPublicCompulsory.Name = "chkPublicCompulsory"
        Me.chkPublicCompulsory.Size = New System.Drawing.Size(80, 17)
        Me.chkPublicCompulsory.TabIndex = 6
        Me.chkPublicCompulsory.Text = "Compulsory"
        Me.chkPublicCompulsory.UseVisualStyleBackColor = True
        'txtPublicDefaultBreak
        Me.txtPublicDefaultBreak.Location = New System.Drawing.Point(172, 125)
        Me.txtPublicDefaultBreak.Name = "txtPublicDefaultBreak"
        Me.txtPublicDefaultBreak.Size = New System.Drawing.Size(138, 21)
        Me.txtPublicDefaultBreak.TabIndex = 4
        'UltraLabel28
        Me.UltraLabel28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel28.Location = New System.Drawing.Point(6, 127)
        Me.UltraLabel28.Name = "UltraLabel28"
        Me.UltraLabel28.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel28.TabIndex = 24
        Me.UltraLabel28.Text = "Default Break :"
        'txtPublicTwoHalf
        Me.txtPublicTwoHalf.Location = New System.Drawing.Point(172, 98)
        Me.txtPublicTwoHalf.Name = "txtPublicTwoHalf"
        Me.txtPublicTwoHalf.Size = New System.Drawing.Size(138, 21)
        Me.txtPublicTwoHalf.TabIndex = 3
        'UltraLabel17
        Me.UltraLabel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel17.Location = New System.Drawing.Point(6, 100)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel17.TabIndex = 17
        Me.UltraLabel17.Text = "Two- Half Times Hours :"
        'UltraLabel13
        Me.UltraLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel13.Location = New System.Drawing.Point(6, 19)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel13.TabIndex = 2
        Me.UltraLabel13.Text = "Normal Hours :"
        'txtPublicNormal
        Me.txtPublicNormal.Location = New System.Drawing.Point(172, 19)
        Me.txtPublicNormal.Name = "txtPublicNormal"
        Me.txtPublicNormal.Size = New System.Drawing.Size(138, 21)
        Me.txtPublicNormal.TabIndex = 0
        'UltraLabel15
        Me.UltraLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel15.Location = New System.Drawing.Point(6, 44)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel15.TabIndex = 11
        Me.UltraLabel15.Text = "One and Half Hours :"
        'txtPublicOneHalf
        Me.txtPublicOneHalf.Location = New System.Drawing.Point(172, 44)
        Me.txtPublicOneHalf.Name = "txtPublicOneHalf"
        Me.txtPublicOneHalf.Size = New System.Drawing.Size(138, 21)
        Me.txtPublicOneHalf.TabIndex = 1
        'txtPublicTwo
        Me.txtPublicTwo.Location = New System.Drawing.Point(172, 71)
        Me.txtPublicTwo.Name = "txtPublicTwo"
        Me.txtPublicTwo.Size = New System.Drawing.Size(138, 21)
        Me.txtPublicTwo.TabIndex = 2
        'UltraLabel16
        Me.UltraLabel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel16.Location = New System.Drawing.Point(6, 71)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel16.TabIndex = 13
        Me.UltraLabel16.Text = "Two Times Hours :"
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.txtSunFixHours)
        Me.GroupBox4.Controls.Add(Me.UltraLabel41)
        Me.GroupBox4.Controls.Add(Me.txtSunPaidBreak)
        Me.GroupBox4.Controls.Add(Me.UltraLabel36)
        Me.GroupBox4.Controls.Add(Me.txtSunBreakApply)
        Me.GroupBox4.Controls.Add(Me.UltraLabel25)
        Me.GroupBox4.Controls.Add(Me.chkSunCompulsory)
        Me.GroupBox4.Controls.Add(Me.txtSunDefaultBreak)
        Me.GroupBox4.Controls.Add(Me.UltraLabel23)
        Me.GroupBox4.Controls.Add(Me.txtSunTwoHalf)
        Me.GroupBox4.Controls.Add(Me.UltraLabel14)
        Me.GroupBox4.Controls.Add(Me.UltraLabel9)
        Me.GroupBox4.Controls.Add(Me.txtSunNormal)
        Me.GroupBox4.Controls.Add(Me.UltraLabel11)
        Me.GroupBox4.Controls.Add(Me.txtSunOneHalf)
        Me.GroupBox4.Controls.Add(Me.txtSunTwo)
        Me.GroupBox4.Controls.Add(Me.UltraLabel12)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 369)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(328, 266)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Sunday"
        'txtSunPaidBreak
        Me.txtSunPaidBreak.Location = New System.Drawing.Point(172, 202)
        Me.txtSunPaidBreak.Name = "txtSunPaidBreak"
        Me.txtSunPaidBreak.Size = New System.Drawing.Size(138, 21)
        Me.txtSunPaidBreak.TabIndex = 35
        'UltraLabel36
        Me.UltraLabel36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel36.Location = New System.Drawing.Point(6, 204)
        Me.UltraLabel36.Name = "UltraLabel36"
        Me.UltraLabel36.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel36.TabIndex = 36
        Me.UltraLabel36.Text = "Paid Break :"
        'txtSunBreakApply
        Me.txtSunBreakApply.Location = New System.Drawing.Point(172, 152)
        Me.txtSunBreakApply.Name = "txtSunBreakApply"
        Me.txtSunBreakApply.Size = New System.Drawing.Size(138, 21)
        Me.txtSunBreakApply.TabIndex = 5
        'UltraLabel25
        Me.UltraLabel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel25.Location = New System.Drawing.Point(6, 154)
        Me.UltraLabel25.Name = "UltraLabel25"
        Me.UltraLabel25.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel25.TabIndex = 22
        Me.UltraLabel25.Text = "Break Apply After Hrs :"
        'chkSunCompulsory
        Me.chkSunCompulsory.AutoSize = True
        Me.chkSunCompulsory.Location = New System.Drawing.Point(172, 179)
        Me.chkSunCompulsory.Name = "chkSunCompulsory"
        Me.chkSunCompulsory.Size = New System.Drawing.Size(80, 17)
        Me.chkSunCompulsory.TabIndex = 6
        Me.chkSunCompulsory.Text = "Compulsory"
        Me.chkSunCompulsory.UseVisualStyleBackColor = True
        'txtSunDefaultBreak
        Me.txtSunDefaultBreak.Location = New System.Drawing.Point(172, 125)
        Me.txtSunDefaultBreak.Name = "txtSunDefaultBreak"
        Me.txtSunDefaultBreak.Size = New System.Drawing.Size(138, 21)
        Me.txtSunDefaultBreak.TabIndex = 4
        'UltraLabel23
        Me.UltraLabel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel23.Location = New System.Drawing.Point(6, 127)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel23.TabIndex = 19
        Me.UltraLabel23.Text = "Default Break :"
        'txtSunTwoHalf
        Me.txtSunTwoHalf.Location = New System.Drawing.Point(172, 98)
        Me.txtSunTwoHalf.Name = "txtSunTwoHalf"
        Me.txtSunTwoHalf.Size = New System.Drawing.Size(138, 21)
        Me.txtSunTwoHalf.TabIndex = 3
        'UltraLabel14
        Me.UltraLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel14.Location = New System.Drawing.Point(6, 100)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel14.TabIndex = 17
        Me.UltraLabel14.Text = "Two- Half Times Hours :"
        'UltraLabel9
        Me.UltraLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.Location = New System.Drawing.Point(6, 19)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel9.TabIndex = 2
        Me.UltraLabel9.Text = "Normal Hours :"
        'txtSunNormal
        Me.txtSunNormal.Location = New System.Drawing.Point(172, 19)
        Me.txtSunNormal.Name = "txtSunNormal"
        Me.txtSunNormal.Size = New System.Drawing.Size(138, 21)
        Me.txtSunNormal.TabIndex = 0
        'UltraLabel11
        Me.UltraLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel11.Location = New System.Drawing.Point(6, 44)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel11.TabIndex = 11
        Me.UltraLabel11.Text = "One and Half Hours :"
        'txtSunOneHalf
        Me.txtSunOneHalf.Location = New System.Drawing.Point(172, 44)
        Me.txtSunOneHalf.Name = "txtSunOneHalf"
        Me.txtSunOneHalf.Size = New System.Drawing.Size(138, 21)
        Me.txtSunOneHalf.TabIndex = 1
        'txtSunTwo
        Me.txtSunTwo.Location = New System.Drawing.Point(172, 71)
        Me.txtSunTwo.Name = "txtSunTwo"
        Me.txtSunTwo.Size = New System.Drawing.Size(138, 21)
        Me.txtSunTwo.TabIndex = 2
        'UltraLabel12
        Me.UltraLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel12.Location = New System.Drawing.Point(6, 71)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel12.TabIndex = 13
        Me.UltraLabel12.Text = "Two Times Hours :"
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.txtSatFixHours)
        Me.GroupBox3.Controls.Add(Me.UltraLabel40)
        Me.GroupBox3.Controls.Add(Me.txtSatPaidBreak)
        Me.GroupBox3.Controls.Add(Me.UltraLabel35)
        Me.GroupBox3.Controls.Add(Me.txtSatBreakApply)
        Me.GroupBox3.Controls.Add(Me.UltraLabel31)
        Me.GroupBox3.Controls.Add(Me.chkSatCompulsory)
        Me.GroupBox3.Controls.Add(Me.txtSatDefaultBreak)
        Me.GroupBox3.Controls.Add(Me.UltraLabel32)
        Me.GroupBox3.Controls.Add(Me.txtSatTwoHalf)
        Me.GroupBox3.Controls.Add(Me.UltraLabel10)
        Me.GroupBox3.Controls.Add(Me.UltraLabel3)
        Me.GroupBox3.Controls.Add(Me.txtSatNormal)
        Me.GroupBox3.Controls.Add(Me.UltraLabel7)
        Me.GroupBox3.Controls.Add(Me.txtSatOneHalf)
        Me.GroupBox3.Controls.Add(Me.txtSatTwo)
        Me.GroupBox3.Controls.Add(Me.UltraLabel8)
        Me.GroupBox3.Location = New System.Drawing.Point(678, 97)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(328, 266)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Saturday"
        'txtSatPaidBreak
        Me.txtSatPaidBreak.Location = New System.Drawing.Point(172, 202)
        Me.txtSatPaidBreak.Name = "txtSatPaidBreak"
        Me.txtSatPaidBreak.Size = New System.Drawing.Size(138, 21)
        Me.txtSatPaidBreak.TabIndex = 35
        'UltraLabel35
        Me.UltraLabel35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel35.Location = New System.Drawing.Point(6, 204)
        Me.UltraLabel35.Name = "UltraLabel35"
        Me.UltraLabel35.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel35.TabIndex = 36
        Me.UltraLabel35.Text = "Paid Break :"
        'txtSatBreakApply
        Me.txtSatBreakApply.Location = New System.Drawing.Point(172, 152)
        Me.txtSatBreakApply.Name = "txtSatBreakApply"
        Me.txtSatBreakApply.Size = New System.Drawing.Size(138, 21)
        Me.txtSatBreakApply.TabIndex = 5
        'UltraLabel31
        Me.UltraLabel31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel31.Location = New System.Drawing.Point(6, 154)
        Me.UltraLabel31.Name = "UltraLabel31"
        Me.UltraLabel31.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel31.TabIndex = 32
        Me.UltraLabel31.Text = "Break Apply After Hrs :"
        'chkSatCompulsory
        Me.chkSatCompulsory.AutoSize = True
        Me.chkSatCompulsory.Location = New System.Drawing.Point(172, 179)
        Me.chkSatCompulsory.Name = "chkSatCompulsory"
        Me.chkSatCompulsory.Size = New System.Drawing.Size(80, 17)
        Me.chkSatCompulsory.TabIndex = 6
        Me.chkSatCompulsory.Text = "Compulsory"
        Me.chkSatCompulsory.UseVisualStyleBackColor = True
        'txtSatDefaultBreak
        Me.txtSatDefaultBreak.Location = New System.Drawing.Point(172, 125)
        Me.txtSatDefaultBreak.Name = "txtSatDefaultBreak"
        Me.txtSatDefaultBreak.Size = New System.Drawing.Size(138, 21)
        Me.txtSatDefaultBreak.TabIndex = 4
        'UltraLabel32
        Me.UltraLabel32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel32.Location = New System.Drawing.Point(6, 127)
        Me.UltraLabel32.Name = "UltraLabel32"
        Me.UltraLabel32.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel32.TabIndex = 29
        Me.UltraLabel32.Text = "Default Break :"
        'txtSatTwoHalf
        Me.txtSatTwoHalf.Location = New System.Drawing.Point(172, 98)
        Me.txtSatTwoHalf.Name = "txtSatTwoHalf"
        Me.txtSatTwoHalf.Size = New System.Drawing.Size(138, 21)
        Me.txtSatTwoHalf.TabIndex = 3
        'UltraLabel10
        Me.UltraLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.Location = New System.Drawing.Point(6, 100)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel10.TabIndex = 17
        Me.UltraLabel10.Text = "Two- Half Times Hours :"
        'UltraLabel3
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(6, 19)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel3.TabIndex = 0
        Me.UltraLabel3.Text = "Normal Hours :"
        'txtSatNormal
        Me.txtSatNormal.Location = New System.Drawing.Point(172, 19)
        Me.txtSatNormal.Name = "txtSatNormal"
        Me.txtSatNormal.Size = New System.Drawing.Size(138, 21)
        Me.txtSatNormal.TabIndex = 0
        'UltraLabel7
        Me.UltraLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel7.Location = New System.Drawing.Point(6, 44)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel7.TabIndex = 11
        Me.UltraLabel7.Text = "One and Half Hours :"
        'txtSatOneHalf
        Me.txtSatOneHalf.Location = New System.Drawing.Point(172, 44)
        Me.txtSatOneHalf.Name = "txtSatOneHalf"
        Me.txtSatOneHalf.Size = New System.Drawing.Size(138, 21)
        Me.txtSatOneHalf.TabIndex = 1
        'txtSatTwo
        Me.txtSatTwo.Location = New System.Drawing.Point(172, 71)
        Me.txtSatTwo.Name = "txtSatTwo"
        Me.txtSatTwo.Size = New System.Drawing.Size(138, 21)
        Me.txtSatTwo.TabIndex = 2
        'UltraLabel8
        Me.UltraLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel8.Location = New System.Drawing.Point(6, 71)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel8.TabIndex = 13
        Me.UltraLabel8.Text = "Two Times Hours :"
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.UltraLabel22)
        Me.GroupBox2.Controls.Add(Me.txtMYOB)
        Me.GroupBox2.Controls.Add(Me.txtDescription)
        Me.GroupBox2.Controls.Add(Me.UltraLabel2)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 81)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Description"
        'UltraLabel22
        Me.UltraLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel22.Location = New System.Drawing.Point(59, 18)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(147, 19)
        Me.UltraLabel22.TabIndex = 28
        Me.UltraLabel22.Text = "Payment Description :"
        'txtMYOB
        Me.txtMYOB.Location = New System.Drawing.Point(212, 43)
        Me.txtMYOB.Name = "txtMYOB"
        Me.txtMYOB.Size = New System.Drawing.Size(432, 21)
        Me.txtMYOB.TabIndex = 1
        'txtDescription
        Me.txtDescription.Location = New System.Drawing.Point(212, 18)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(432, 21)
        Me.txtDescription.TabIndex = 0
        'UltraLabel2
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(99, 43)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(107, 19)
        Me.UltraLabel2.TabIndex = 27
        Me.UltraLabel2.Text = "MYOB Payroll :"
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.txtFixHours)
        Me.GroupBox1.Controls.Add(Me.UltraLabel38)
        Me.GroupBox1.Controls.Add(Me.txtPaidBreak)
        Me.GroupBox1.Controls.Add(Me.UltraLabel33)
        Me.GroupBox1.Controls.Add(Me.txtBreakApply)
        Me.GroupBox1.Controls.Add(Me.UltraLabel29)
        Me.GroupBox1.Controls.Add(Me.chkCompulsory)
        Me.GroupBox1.Controls.Add(Me.txtDefaultBreak)
        Me.GroupBox1.Controls.Add(Me.UltraLabel30)
        Me.GroupBox1.Controls.Add(Me.txtTwoHalf)
        Me.GroupBox1.Controls.Add(Me.UltraLabel4)
        Me.GroupBox1.Controls.Add(Me.UltraLabel1)
        Me.GroupBox1.Controls.Add(Me.txtNormal)
        Me.GroupBox1.Controls.Add(Me.UltraLabel5)
        Me.GroupBox1.Controls.Add(Me.txtHalf)
        Me.GroupBox1.Controls.Add(Me.txtTwo)
        Me.GroupBox1.Controls.Add(Me.UltraLabel6)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 97)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(328, 266)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Monday - Thursday"
        'txtPaidBreak
        Me.txtPaidBreak.Location = New System.Drawing.Point(172, 202)
        Me.txtPaidBreak.Name = "txtPaidBreak"
        Me.txtPaidBreak.Size = New System.Drawing.Size(138, 21)
        Me.txtPaidBreak.TabIndex = 33
        'UltraLabel33
        Me.UltraLabel33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel33.Location = New System.Drawing.Point(6, 204)
        Me.UltraLabel33.Name = "UltraLabel33"
        Me.UltraLabel33.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel33.TabIndex = 34
        Me.UltraLabel33.Text = "Paid Break :"
        'txtBreakApply
        Me.txtBreakApply.Location = New System.Drawing.Point(172, 152)
        Me.txtBreakApply.Name = "txtBreakApply"
        Me.txtBreakApply.Size = New System.Drawing.Size(138, 21)
        Me.txtBreakApply.TabIndex = 5
        'UltraLabel29
        Me.UltraLabel29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel29.Location = New System.Drawing.Point(6, 154)
        Me.UltraLabel29.Name = "UltraLabel29"
        Me.UltraLabel29.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel29.TabIndex = 32
        Me.UltraLabel29.Text = "Break Apply After Hrs :"
        'chkCompulsory
        Me.chkCompulsory.AutoSize = True
        Me.chkCompulsory.Location = New System.Drawing.Point(172, 179)
        Me.chkCompulsory.Name = "chkCompulsory"
        Me.chkCompulsory.Size = New System.Drawing.Size(80, 17)
        Me.chkCompulsory.TabIndex = 6
        Me.chkCompulsory.Text = "Compulsory"
        Me.chkCompulsory.UseVisualStyleBackColor = True
        'txtDefaultBreak
        Me.txtDefaultBreak.Location = New System.Drawing.Point(172, 125)
        Me.txtDefaultBreak.Name = "txtDefaultBreak"
        Me.txtDefaultBreak.Size = New System.Drawing.Size(138, 21)
        Me.txtDefaultBreak.TabIndex = 4
        'UltraLabel30
        Me.UltraLabel30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel30.Location = New System.Drawing.Point(6, 127)
        Me.UltraLabel30.Name = "UltraLabel30"
        Me.UltraLabel30.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel30.TabIndex = 29
        Me.UltraLabel30.Text = "Default Break :"
        'txtTwoHalf
        Me.txtTwoHalf.Location = New System.Drawing.Point(172, 98)
        Me.txtTwoHalf.Name = "txtTwoHalf"
        Me.txtTwoHalf.Size = New System.Drawing.Size(138, 21)
        Me.txtTwoHalf.TabIndex = 3
        'UltraLabel4
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(6, 100)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel4.TabIndex = 15
        Me.UltraLabel4.Text = "Two- Half Times Hours :"
        'UltraLabel1
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(6, 21)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel1.TabIndex = 2
        Me.UltraLabel1.Text = "Normal Hours :"
        'txtNormal
        Me.txtNormal.Location = New System.Drawing.Point(172, 19)
        Me.txtNormal.Name = "txtNormal"
        Me.txtNormal.Size = New System.Drawing.Size(138, 21)
        Me.txtNormal.TabIndex = 0
        'UltraLabel5
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(6, 46)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel5.TabIndex = 11
        Me.UltraLabel5.Text = "One and Half Hours :"
        'txtHalf
        Me.txtHalf.Location = New System.Drawing.Point(172, 44)
        Me.txtHalf.Name = "txtHalf"
        Me.txtHalf.Size = New System.Drawing.Size(138, 21)
        Me.txtHalf.TabIndex = 1
        'txtTwo
        Me.txtTwo.Location = New System.Drawing.Point(172, 71)
        Me.txtTwo.Name = "txtTwo"
        Me.txtTwo.Size = New System.Drawing.Size(138, 21)
        Me.txtTwo.TabIndex = 2
        'UltraLabel6
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(6, 73)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(134, 19)
        Me.UltraLabel6.TabIndex = 13
        Me.UltraLabel6.Text = "Two Times Hours :"
        'UltraExplorerBar1
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarItem1.Key = "Save"
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        UltraExplorerBarItem1.Settings.AppearancesLarge.Appearance = Appearance1
        UltraExplorerBarItem1.Text = "Save"
        UltraExplorerBarItem2.Key = "Cancel"
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        UltraExplorerBarItem2.Settings.AppearancesLarge.Appearance = Appearance2
        UltraExplorerBarItem2.Text = "Cancel"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2})
        UltraExplorerBarGroup1.Key = "Payment"
        UltraExplorerBarGroup1.Text = "Payment"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1})
        Me.UltraExplorerBar1.GroupSettings.Style = CType(4, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        Me.UltraExplorerBar1.ImageSizeLarge = New System.Drawing.Size(64, 64)
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(197, 647)
        Me.UltraExplorerBar1.Style = CType(1, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle)
        Me.UltraExplorerBar1.TabIndex = 0
        'txtFixHours
        Me.txtFixHours.Location = New System.Drawing.Point(172, 229)
        Me.txtFixHours.Name = "txtFixHours"
        Me.txtFixHours.Size = New System.Drawing.Size(138, 21)
        Me.txtFixHours.TabIndex = 35
        'UltraLabel38
        Me.UltraLabel38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel38.Location = New System.Drawing.Point(6, 231)
        Me.UltraLabel38.Name = "UltraLabel38"
        Me.UltraLabel38.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel38.TabIndex = 36
        Me.UltraLabel38.Text = "Fix Hours :"
        'txtFriFixHours
        Me.txtFriFixHours.Location = New System.Drawing.Point(172, 229)
        Me.txtFriFixHours.Name = "txtFriFixHours"
        Me.txtFriFixHours.Size = New System.Drawing.Size(138, 21)
        Me.txtFriFixHours.TabIndex = 37
        'UltraLabel39
        Me.UltraLabel39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel39.Location = New System.Drawing.Point(6, 231)
        Me.UltraLabel39.Name = "UltraLabel39"
        Me.UltraLabel39.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel39.TabIndex = 38
        Me.UltraLabel39.Text = "Fix Hours :"
        'txtSatFixHours
        Me.txtSatFixHours.Location = New System.Drawing.Point(172, 229)
        Me.txtSatFixHours.Name = "txtSatFixHours"
        Me.txtSatFixHours.Size = New System.Drawing.Size(138, 21)
        Me.txtSatFixHours.TabIndex = 37
        'UltraLabel40
        Me.UltraLabel40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel40.Location = New System.Drawing.Point(6, 231)
        Me.UltraLabel40.Name = "UltraLabel40"
        Me.UltraLabel40.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel40.TabIndex = 38
        Me.UltraLabel40.Text = "Fix Hours :"
        'txtSunFixHours
        Me.txtSunFixHours.Location = New System.Drawing.Point(172, 229)
        Me.txtSunFixHours.Name = "txtSunFixHours"
        Me.txtSunFixHours.Size = New System.Drawing.Size(138, 21)
        Me.txtSunFixHours.TabIndex = 39
        'UltraLabel41
        Me.UltraLabel41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel41.Location = New System.Drawing.Point(6, 231)
        Me.UltraLabel41.Name = "UltraLabel41"
        Me.UltraLabel41.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel41.TabIndex = 40
        Me.UltraLabel41.Text = "Fix Hours :"
        'txtPubFixHours
        Me.txtPubFixHours.Location = New System.Drawing.Point(172, 229)
        Me.txtPubFixHours.Name = "txtPubFixHours"
        Me.txtPubFixHours.Size = New System.Drawing.Size(138, 21)
        Me.txtPubFixHours.TabIndex = 39
        'UltraLabel42
        Me.UltraLabel42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel42.Location = New System.Drawing.Point(6, 231)
        Me.UltraLabel42.Name = "UltraLabel42"
        Me.UltraLabel42.Size = New System.Drawing.Size(160, 19)
        Me.UltraLabel42.TabIndex = 40
        Me.UltraLabel42.Text = "Fix Hours :"
        'frmPaymentTypeAddEdit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1226, 651)
        Me.ControlBox = False
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPaymentTypeAddEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Payment Type Add / Edit"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.txtFriPaidBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFriBreakApply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFriDefaultBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFriTwoHalf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFriNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFriOneHalf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFriTwo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.txtPubPaidBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPublicBreakApply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPublicDefaultBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPublicTwoHalf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPublicNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPublicOneHalf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPublicTwo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.txtSunPaidBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSunBreakApply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSunDefaultBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSunTwoHalf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSunNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSunOneHalf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSunTwo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.txtSatPaidBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSatBreakApply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSatDefaultBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSatTwoHalf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSatNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSatOneHalf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSatTwo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.txtMYOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.txtPaidBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBreakApply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTwoHalf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHalf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTwo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFixHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFriFixHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSatFixHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSunFixHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPubFixHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
