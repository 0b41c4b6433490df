<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDigitalOutPutAddEdit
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
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance209 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance210 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance206 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance205 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance202 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance203 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance204 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance200 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance201 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance207 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance208 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance184 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance183 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance180 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance181 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance182 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance178 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance185 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance186 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance1_3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources1 As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDigitalOutPutAddEdit))
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance6_2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnEditTime1 = New System.Windows.Forms.Button
        Me.btnAddTime1 = New System.Windows.Forms.Button
        Me.dgDevice1 = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.chkIsActiveDevice1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.txtDevice1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnEditTime2 = New System.Windows.Forms.Button
        Me.btnAddTime2 = New System.Windows.Forms.Button
        Me.dgDevice2 = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.txtDevice2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.chkIsActiveDevice2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnEditTime3 = New System.Windows.Forms.Button
        Me.btnAddTime3 = New System.Windows.Forms.Button
        Me.dgDevice3 = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.txtDevice3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel
        Me.chkIsActiveDevice3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnEditTime4 = New System.Windows.Forms.Button
        Me.btnAddTime4 = New System.Windows.Forms.Button
        Me.dgDevice4 = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.txtDevice4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel
        Me.chkIsActiveDevice4 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgDevice1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsActiveDevice1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDevice1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgDevice2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDevice2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsActiveDevice2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgDevice3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDevice3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsActiveDevice3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgDevice4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDevice4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsActiveDevice4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControl1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.UltraExplorerBar1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1135, 348)
        Me.SplitContainer1.SplitterDistance = 961
        Me.SplitContainer1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(3, 10)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(934, 324)
        Me.TabControl1.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(926, 298)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Device 1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnEditTime1)
        Me.GroupBox1.Controls.Add(Me.btnAddTime1)
        Me.GroupBox1.Controls.Add(Me.dgDevice1)
        Me.GroupBox1.Controls.Add(Me.chkIsActiveDevice1)
        Me.GroupBox1.Controls.Add(Me.UltraLabel4)
        Me.GroupBox1.Controls.Add(Me.txtDevice1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(920, 292)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Device 1"
        '
        'btnEditTime1
        '
        Me.btnEditTime1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditTime1.Location = New System.Drawing.Point(799, 19)
        Me.btnEditTime1.Name = "btnEditTime1"
        Me.btnEditTime1.Size = New System.Drawing.Size(113, 48)
        Me.btnEditTime1.TabIndex = 26
        Me.btnEditTime1.Text = "Edit Time"
        Me.btnEditTime1.UseVisualStyleBackColor = True
        '
        'btnAddTime1
        '
        Me.btnAddTime1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddTime1.Location = New System.Drawing.Point(680, 19)
        Me.btnAddTime1.Name = "btnAddTime1"
        Me.btnAddTime1.Size = New System.Drawing.Size(113, 48)
        Me.btnAddTime1.TabIndex = 25
        Me.btnAddTime1.Text = "Add Time"
        Me.btnAddTime1.UseVisualStyleBackColor = True
        '
        'dgDevice1
        '
        Me.dgDevice1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgDevice1.DisplayLayout.Appearance = Appearance9
        Me.dgDevice1.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgDevice1.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.dgDevice1.DisplayLayout.GroupByBox.Appearance = Appearance10
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgDevice1.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
        Me.dgDevice1.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance1.BackColor2 = System.Drawing.SystemColors.Control
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgDevice1.DisplayLayout.GroupByBox.PromptAppearance = Appearance1
        Me.dgDevice1.DisplayLayout.MaxColScrollRegions = 1
        Me.dgDevice1.DisplayLayout.MaxRowScrollRegions = 1
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDevice1.DisplayLayout.Override.ActiveCellAppearance = Appearance2
        Appearance3.BackColor = System.Drawing.SystemColors.Highlight
        Appearance3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgDevice1.DisplayLayout.Override.ActiveRowAppearance = Appearance3
        Me.dgDevice1.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.dgDevice1.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDevice1.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDevice1.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgDevice1.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Me.dgDevice1.DisplayLayout.Override.CardAreaAppearance = Appearance4
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Appearance5.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgDevice1.DisplayLayout.Override.CellAppearance = Appearance5
        Me.dgDevice1.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgDevice1.DisplayLayout.Override.CellPadding = 0
        Appearance6.BackColor = System.Drawing.SystemColors.Control
        Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance6.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.dgDevice1.DisplayLayout.Override.GroupByRowAppearance = Appearance6
        Appearance7.TextHAlignAsString = "Left"
        Me.dgDevice1.DisplayLayout.Override.HeaderAppearance = Appearance7
        Me.dgDevice1.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgDevice1.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Me.dgDevice1.DisplayLayout.Override.RowAppearance = Appearance8
        Me.dgDevice1.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgDevice1.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.dgDevice1.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgDevice1.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgDevice1.Location = New System.Drawing.Point(9, 73)
        Me.dgDevice1.Name = "dgDevice1"
        Me.dgDevice1.Size = New System.Drawing.Size(903, 213)
        Me.dgDevice1.TabIndex = 24
        Me.dgDevice1.Text = "UltraGrid1"
        '
        'chkIsActiveDevice1
        '
        Me.chkIsActiveDevice1.Location = New System.Drawing.Point(271, 21)
        Me.chkIsActiveDevice1.Name = "chkIsActiveDevice1"
        Me.chkIsActiveDevice1.Size = New System.Drawing.Size(92, 20)
        Me.chkIsActiveDevice1.TabIndex = 17
        Me.chkIsActiveDevice1.Text = "Is Active"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(10, 22)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel4.TabIndex = 23
        Me.UltraLabel4.Text = "Device 1 :"
        '
        'txtDevice1
        '
        Me.txtDevice1.Location = New System.Drawing.Point(98, 19)
        Me.txtDevice1.Name = "txtDevice1"
        Me.txtDevice1.Size = New System.Drawing.Size(162, 24)
        Me.txtDevice1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(926, 298)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Device 2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnEditTime2)
        Me.GroupBox2.Controls.Add(Me.btnAddTime2)
        Me.GroupBox2.Controls.Add(Me.dgDevice2)
        Me.GroupBox2.Controls.Add(Me.txtDevice2)
        Me.GroupBox2.Controls.Add(Me.UltraLabel14)
        Me.GroupBox2.Controls.Add(Me.chkIsActiveDevice2)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(920, 292)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Device 2"
        '
        'btnEditTime2
        '
        Me.btnEditTime2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditTime2.Location = New System.Drawing.Point(799, 19)
        Me.btnEditTime2.Name = "btnEditTime2"
        Me.btnEditTime2.Size = New System.Drawing.Size(113, 48)
        Me.btnEditTime2.TabIndex = 37
        Me.btnEditTime2.Text = "Edit Time"
        Me.btnEditTime2.UseVisualStyleBackColor = True
        '
        'btnAddTime2
        '
        Me.btnAddTime2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddTime2.Location = New System.Drawing.Point(680, 19)
        Me.btnAddTime2.Name = "btnAddTime2"
        Me.btnAddTime2.Size = New System.Drawing.Size(113, 48)
        Me.btnAddTime2.TabIndex = 36
        Me.btnAddTime2.Text = "Add Time"
        Me.btnAddTime2.UseVisualStyleBackColor = True
        '
        'dgDevice2
        '
        Me.dgDevice2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgDevice2.DisplayLayout.Appearance = Appearance13
        Me.dgDevice2.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgDevice2.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance209.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance209.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance209.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance209.BorderColor = System.Drawing.SystemColors.Window
        Me.dgDevice2.DisplayLayout.GroupByBox.Appearance = Appearance209
        Appearance210.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgDevice2.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance210
        Me.dgDevice2.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance206.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance206.BackColor2 = System.Drawing.SystemColors.Control
        Appearance206.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance206.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgDevice2.DisplayLayout.GroupByBox.PromptAppearance = Appearance206
        Me.dgDevice2.DisplayLayout.MaxColScrollRegions = 1
        Me.dgDevice2.DisplayLayout.MaxRowScrollRegions = 1
        Appearance205.BackColor = System.Drawing.SystemColors.Window
        Appearance205.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDevice2.DisplayLayout.Override.ActiveCellAppearance = Appearance205
        Appearance202.BackColor = System.Drawing.SystemColors.Highlight
        Appearance202.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgDevice2.DisplayLayout.Override.ActiveRowAppearance = Appearance202
        Me.dgDevice2.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.dgDevice2.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDevice2.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDevice2.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgDevice2.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance203.BackColor = System.Drawing.SystemColors.Window
        Me.dgDevice2.DisplayLayout.Override.CardAreaAppearance = Appearance203
        Appearance204.BorderColor = System.Drawing.Color.Silver
        Appearance204.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgDevice2.DisplayLayout.Override.CellAppearance = Appearance204
        Me.dgDevice2.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgDevice2.DisplayLayout.Override.CellPadding = 0
        Appearance200.BackColor = System.Drawing.SystemColors.Control
        Appearance200.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance200.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance200.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance200.BorderColor = System.Drawing.SystemColors.Window
        Me.dgDevice2.DisplayLayout.Override.GroupByRowAppearance = Appearance200
        Appearance201.TextHAlignAsString = "Left"
        Me.dgDevice2.DisplayLayout.Override.HeaderAppearance = Appearance201
        Me.dgDevice2.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgDevice2.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance207.BackColor = System.Drawing.SystemColors.Window
        Appearance207.BorderColor = System.Drawing.Color.Silver
        Me.dgDevice2.DisplayLayout.Override.RowAppearance = Appearance207
        Me.dgDevice2.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance208.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgDevice2.DisplayLayout.Override.TemplateAddRowAppearance = Appearance208
        Me.dgDevice2.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgDevice2.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgDevice2.Location = New System.Drawing.Point(9, 73)
        Me.dgDevice2.Name = "dgDevice2"
        Me.dgDevice2.Size = New System.Drawing.Size(903, 213)
        Me.dgDevice2.TabIndex = 35
        Me.dgDevice2.Text = "UltraGrid1"
        '
        'txtDevice2
        '
        Me.txtDevice2.Location = New System.Drawing.Point(98, 19)
        Me.txtDevice2.Name = "txtDevice2"
        Me.txtDevice2.Size = New System.Drawing.Size(162, 24)
        Me.txtDevice2.TabIndex = 0
        '
        'UltraLabel14
        '
        Me.UltraLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel14.Location = New System.Drawing.Point(10, 22)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel14.TabIndex = 34
        Me.UltraLabel14.Text = "Device 2 :"
        '
        'chkIsActiveDevice2
        '
        Me.chkIsActiveDevice2.Location = New System.Drawing.Point(271, 21)
        Me.chkIsActiveDevice2.Name = "chkIsActiveDevice2"
        Me.chkIsActiveDevice2.Size = New System.Drawing.Size(92, 20)
        Me.chkIsActiveDevice2.TabIndex = 17
        Me.chkIsActiveDevice2.Text = "Is Active"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(926, 298)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Device 3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.btnEditTime3)
        Me.GroupBox3.Controls.Add(Me.btnAddTime3)
        Me.GroupBox3.Controls.Add(Me.dgDevice3)
        Me.GroupBox3.Controls.Add(Me.txtDevice3)
        Me.GroupBox3.Controls.Add(Me.UltraLabel15)
        Me.GroupBox3.Controls.Add(Me.chkIsActiveDevice3)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(920, 292)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Device 3"
        '
        'btnEditTime3
        '
        Me.btnEditTime3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditTime3.Location = New System.Drawing.Point(799, 19)
        Me.btnEditTime3.Name = "btnEditTime3"
        Me.btnEditTime3.Size = New System.Drawing.Size(113, 48)
        Me.btnEditTime3.TabIndex = 39
        Me.btnEditTime3.Text = "Edit Time"
        Me.btnEditTime3.UseVisualStyleBackColor = True
        '
        'btnAddTime3
        '
        Me.btnAddTime3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddTime3.Location = New System.Drawing.Point(680, 19)
        Me.btnAddTime3.Name = "btnAddTime3"
        Me.btnAddTime3.Size = New System.Drawing.Size(113, 48)
        Me.btnAddTime3.TabIndex = 38
        Me.btnAddTime3.Text = "Add Time"
        Me.btnAddTime3.UseVisualStyleBackColor = True
        '
        'dgDevice3
        '
        Me.dgDevice3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgDevice3.DisplayLayout.Appearance = Appearance17
        Me.dgDevice3.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgDevice3.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance18.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.dgDevice3.DisplayLayout.GroupByBox.Appearance = Appearance18
        Appearance184.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgDevice3.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance184
        Me.dgDevice3.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance183.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance183.BackColor2 = System.Drawing.SystemColors.Control
        Appearance183.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance183.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgDevice3.DisplayLayout.GroupByBox.PromptAppearance = Appearance183
        Me.dgDevice3.DisplayLayout.MaxColScrollRegions = 1
        Me.dgDevice3.DisplayLayout.MaxRowScrollRegions = 1
        Appearance180.BackColor = System.Drawing.SystemColors.Window
        Appearance180.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDevice3.DisplayLayout.Override.ActiveCellAppearance = Appearance180
        Appearance181.BackColor = System.Drawing.SystemColors.Highlight
        Appearance181.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgDevice3.DisplayLayout.Override.ActiveRowAppearance = Appearance181
        Me.dgDevice3.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.dgDevice3.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDevice3.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDevice3.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgDevice3.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance182.BackColor = System.Drawing.SystemColors.Window
        Me.dgDevice3.DisplayLayout.Override.CardAreaAppearance = Appearance182
        Appearance178.BorderColor = System.Drawing.Color.Silver
        Appearance178.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgDevice3.DisplayLayout.Override.CellAppearance = Appearance178
        Me.dgDevice3.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgDevice3.DisplayLayout.Override.CellPadding = 0
        Appearance179.BackColor = System.Drawing.SystemColors.Control
        Appearance179.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance179.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance179.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance179.BorderColor = System.Drawing.SystemColors.Window
        Me.dgDevice3.DisplayLayout.Override.GroupByRowAppearance = Appearance179
        Appearance185.TextHAlignAsString = "Left"
        Me.dgDevice3.DisplayLayout.Override.HeaderAppearance = Appearance185
        Me.dgDevice3.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgDevice3.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance186.BackColor = System.Drawing.SystemColors.Window
        Appearance186.BorderColor = System.Drawing.Color.Silver
        Me.dgDevice3.DisplayLayout.Override.RowAppearance = Appearance186
        Me.dgDevice3.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgDevice3.DisplayLayout.Override.TemplateAddRowAppearance = Appearance19
        Me.dgDevice3.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgDevice3.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgDevice3.Location = New System.Drawing.Point(9, 73)
        Me.dgDevice3.Name = "dgDevice3"
        Me.dgDevice3.Size = New System.Drawing.Size(903, 213)
        Me.dgDevice3.TabIndex = 37
        Me.dgDevice3.Text = "UltraGrid1"
        '
        'txtDevice3
        '
        Me.txtDevice3.Location = New System.Drawing.Point(98, 19)
        Me.txtDevice3.Name = "txtDevice3"
        Me.txtDevice3.Size = New System.Drawing.Size(162, 24)
        Me.txtDevice3.TabIndex = 0
        '
        'UltraLabel15
        '
        Me.UltraLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel15.Location = New System.Drawing.Point(10, 22)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel15.TabIndex = 36
        Me.UltraLabel15.Text = "Device 3 :"
        '
        'chkIsActiveDevice3
        '
        Me.chkIsActiveDevice3.Location = New System.Drawing.Point(271, 21)
        Me.chkIsActiveDevice3.Name = "chkIsActiveDevice3"
        Me.chkIsActiveDevice3.Size = New System.Drawing.Size(92, 20)
        Me.chkIsActiveDevice3.TabIndex = 17
        Me.chkIsActiveDevice3.Text = "Is Active"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(926, 298)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Device 4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.btnEditTime4)
        Me.GroupBox4.Controls.Add(Me.btnAddTime4)
        Me.GroupBox4.Controls.Add(Me.dgDevice4)
        Me.GroupBox4.Controls.Add(Me.txtDevice4)
        Me.GroupBox4.Controls.Add(Me.UltraLabel16)
        Me.GroupBox4.Controls.Add(Me.chkIsActiveDevice4)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(920, 292)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Device 4"
        '
        'btnEditTime4
        '
        Me.btnEditTime4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditTime4.Location = New System.Drawing.Point(799, 19)
        Me.btnEditTime4.Name = "btnEditTime4"
        Me.btnEditTime4.Size = New System.Drawing.Size(113, 48)
        Me.btnEditTime4.TabIndex = 42
        Me.btnEditTime4.Text = "Edit Time"
        Me.btnEditTime4.UseVisualStyleBackColor = True
        '
        'btnAddTime4
        '
        Me.btnAddTime4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddTime4.Location = New System.Drawing.Point(680, 19)
        Me.btnAddTime4.Name = "btnAddTime4"
        Me.btnAddTime4.Size = New System.Drawing.Size(113, 48)
        Me.btnAddTime4.TabIndex = 41
        Me.btnAddTime4.Text = "Add Time"
        Me.btnAddTime4.UseVisualStyleBackColor = True
        '
        'dgDevice4
        '
        Me.dgDevice4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgDevice4.DisplayLayout.Appearance = Appearance14
        Me.dgDevice4.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgDevice4.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.dgDevice4.DisplayLayout.GroupByBox.Appearance = Appearance15
        Appearance134.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgDevice4.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance134
        Me.dgDevice4.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance133.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance133.BackColor2 = System.Drawing.SystemColors.Control
        Appearance133.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance133.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgDevice4.DisplayLayout.GroupByBox.PromptAppearance = Appearance133
        Me.dgDevice4.DisplayLayout.MaxColScrollRegions = 1
        Me.dgDevice4.DisplayLayout.MaxRowScrollRegions = 1
        Appearance130.BackColor = System.Drawing.SystemColors.Window
        Appearance130.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDevice4.DisplayLayout.Override.ActiveCellAppearance = Appearance130
        Appearance131.BackColor = System.Drawing.SystemColors.Highlight
        Appearance131.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgDevice4.DisplayLayout.Override.ActiveRowAppearance = Appearance131
        Me.dgDevice4.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.dgDevice4.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDevice4.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDevice4.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgDevice4.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance132.BackColor = System.Drawing.SystemColors.Window
        Me.dgDevice4.DisplayLayout.Override.CardAreaAppearance = Appearance132
        Appearance128.BorderColor = System.Drawing.Color.Silver
        Appearance128.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgDevice4.DisplayLayout.Override.CellAppearance = Appearance128
        Me.dgDevice4.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgDevice4.DisplayLayout.Override.CellPadding = 0
        Appearance129.BackColor = System.Drawing.SystemColors.Control
        Appearance129.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance129.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance129.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance129.BorderColor = System.Drawing.SystemColors.Window
        Me.dgDevice4.DisplayLayout.Override.GroupByRowAppearance = Appearance129
        Appearance135.TextHAlignAsString = "Left"
        Me.dgDevice4.DisplayLayout.Override.HeaderAppearance = Appearance135
        Me.dgDevice4.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgDevice4.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance136.BackColor = System.Drawing.SystemColors.Window
        Appearance136.BorderColor = System.Drawing.Color.Silver
        Me.dgDevice4.DisplayLayout.Override.RowAppearance = Appearance136
        Me.dgDevice4.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgDevice4.DisplayLayout.Override.TemplateAddRowAppearance = Appearance16
        Me.dgDevice4.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgDevice4.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgDevice4.Location = New System.Drawing.Point(9, 73)
        Me.dgDevice4.Name = "dgDevice4"
        Me.dgDevice4.Size = New System.Drawing.Size(903, 213)
        Me.dgDevice4.TabIndex = 40
        Me.dgDevice4.Text = "UltraGrid2"
        '
        'txtDevice4
        '
        Me.txtDevice4.Location = New System.Drawing.Point(98, 19)
        Me.txtDevice4.Name = "txtDevice4"
        Me.txtDevice4.Size = New System.Drawing.Size(162, 24)
        Me.txtDevice4.TabIndex = 0
        '
        'UltraLabel16
        '
        Me.UltraLabel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel16.Location = New System.Drawing.Point(10, 22)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel16.TabIndex = 38
        Me.UltraLabel16.Text = "Device 4 :"
        '
        'chkIsActiveDevice4
        '
        Me.chkIsActiveDevice4.Location = New System.Drawing.Point(271, 21)
        Me.chkIsActiveDevice4.Name = "chkIsActiveDevice4"
        Me.chkIsActiveDevice4.Size = New System.Drawing.Size(113, 20)
        Me.chkIsActiveDevice4.TabIndex = 17
        Me.chkIsActiveDevice4.Text = "Is Active"
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarItem2.Key = "Save"
        Appearance1_3.Image = CType(resources1.GetObject("Appearance1.Image"), Object)
        UltraExplorerBarItem2.Settings.AppearancesLarge.Appearance = Appearance1_3
        UltraExplorerBarItem2.Text = "Save"
        UltraExplorerBarItem1.Key = "Cancel"
        Appearance6_2.Image = CType(resources1.GetObject("Appearance2.Image"), Object)
        UltraExplorerBarItem1.Settings.AppearancesLarge.Appearance = Appearance6_2
        UltraExplorerBarItem1.Text = "Cancel"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem2, UltraExplorerBarItem1})
        UltraExplorerBarGroup1.Key = "Devices"
        UltraExplorerBarGroup1.Text = "Devices"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1})
        Me.UltraExplorerBar1.GroupSettings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.LargeImagesWithText
        Me.UltraExplorerBar1.ImageSizeLarge = New System.Drawing.Size(64, 64)
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(166, 344)
        Me.UltraExplorerBar1.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.ExplorerBar
        Me.UltraExplorerBar1.TabIndex = 0
        '
        'frmDigitalOutPutAddEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1135, 348)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources1.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDigitalOutPutAddEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Device Add / Edit"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgDevice1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsActiveDevice1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDevice1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgDevice2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDevice2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsActiveDevice2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgDevice3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDevice3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsActiveDevice3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.dgDevice4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDevice4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsActiveDevice4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDevice1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtDevice4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDevice3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel15 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDevice2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkIsActiveDevice1 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkIsActiveDevice4 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIsActiveDevice3 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dgDevice1 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnAddTime1 As System.Windows.Forms.Button
    Friend WithEvents btnEditTime1 As System.Windows.Forms.Button
    Friend WithEvents chkIsActiveDevice2 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnEditTime2 As System.Windows.Forms.Button
    Friend WithEvents btnAddTime2 As System.Windows.Forms.Button
    Friend WithEvents dgDevice2 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnEditTime3 As System.Windows.Forms.Button
    Friend WithEvents btnAddTime3 As System.Windows.Forms.Button
    Friend WithEvents dgDevice3 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnEditTime4 As System.Windows.Forms.Button
    Friend WithEvents btnAddTime4 As System.Windows.Forms.Button
    Friend WithEvents dgDevice4 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
End Class
