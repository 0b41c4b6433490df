' Stand-in for the Infragistics WinForms grid controls (not to be had here): UltraGrid draws a bound
' DataSet (table 0, child bands through its DataRelations), UltraCombo is a bound drop-down, and the
' print document and Excel exporter put out the grid's visible columns and rows as shown.
Imports System.Collections.ObjectModel
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Xml
Imports Infragistics.Win

Namespace Global.Infragistics.Win.UltraWinGrid

    ''' <summary>
    ''' Of the settings on this class and on UltraGridOverride, only the row, active-row and header
    ''' appearances, AllowUpdate and MinRowHeight change how this stub draws or behaves; the rest
    ''' are stored and ignored, while the Infragistics grid applies them.
    ''' </summary>
    Public Class UltraGridLayout
        Public Property Appearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionVisible As DefaultableBoolean
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property ViewStyleBand As ViewStyleBand
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public ReadOnly Property Override As New UltraGridOverride
        Public ReadOnly Property Bands As New BandsCollection
        Public ReadOnly Property BandsSerializer As New BandsSerializer
    End Class

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property PromptAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
    End Class

    Public Class UltraGridOverride
        Public Property ActiveCellAppearance As Appearance
        Public Property ActiveRowAppearance As Appearance
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As Appearance
        Public Property GroupByRowAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property RowAppearance As Appearance
        Public Property TemplateAddRowAppearance As Appearance
        Public Property AllowAddNew As AllowAddNew
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowUpdate As DefaultableBoolean
        Public Property AllowRowSummaries As AllowRowSummaries
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property RowSelectors As DefaultableBoolean
        Public Property RowSelectorWidth As Integer
        Public Property RowSizing As RowSizing
        Public Property SummaryDisplayArea As SummaryDisplayAreas
        Public Property MinRowHeight As Integer
    End Class

    Public Class CheckedListSettings
        Public Property CheckStateMember As String
    End Class

    Public Class BandsCollection
        Inherits Collection(Of UltraGridBand)
    End Class

    ''' <summary>Bands the designer lays out before binding; the bound band of the same index takes their settings.</summary>
    Public Class BandsSerializer
        Inherits Collection(Of UltraGridBand)
    End Class

    Public Class UltraGridBand
        Friend ReadOnly Relations As New List(Of DataRelation)
        Friend ReadOnly Children As New List(Of UltraGridBand)
        Friend Level As Integer
        Friend BandIndex As Integer
        Friend BandOverride As New UltraGridOverride

        ''' <summary>
        ''' Both arguments are ignored here, so the band gets no key or parent band from them,
        ''' unlike in Infragistics, where they set its Key and its parent band.
        ''' </summary>
        Public Sub New(key As String, parentIndex As Integer)
        End Sub

        Public ReadOnly Property Columns As New ColumnsCollection
        Public Property AutoPreviewEnabled As Boolean

        Public ReadOnly Property Override As UltraGridOverride
            Get
                Return BandOverride
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return BandIndex
            End Get
        End Property
    End Class

    Public Class ColumnsCollection
        Inherits KeyedCollection(Of String, UltraGridColumn)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Protected Overrides Function GetKeyForItem(item As UltraGridColumn) As String
            Return item.Key
        End Function
    End Class

    Public Class UltraGridColumn
        Friend ReadOnly Key As String
        Friend ReadOnly DataType As Type

        Friend Sub New(key As String, type As Type)
            Me.Key = key
            DataType = type
            Header.Caption = key
        End Sub

        Public Property CellActivation As Activation
        Public ReadOnly Property CellAppearance As New Appearance
        Public Property Format As String
        Public ReadOnly Property Header As New ColumnHeader
        Public Property Hidden As Boolean
        Public Property Width As Integer = 100
    End Class

    Public Class ColumnHeader
        Public Property Caption As String
    End Class

    Public Class RowsCollection
        Inherits Collection(Of UltraGridRow)
        Friend Binding As GridBinding

        Public Sub ExpandAll(recursive As Boolean)
            For Each r In Me
                r.Expanded = True
                If recursive Then r.ChildRows.ExpandAll(True)
            Next
            If Binding IsNot Nothing Then Binding.Changed(True)
        End Sub
    End Class

    Public Class UltraGridRow
        Friend ReadOnly Binding As GridBinding
        Friend ReadOnly DataRow As DataRow
        Friend ReadOnly ChildRows As New RowsCollection
        Friend Expanded As Boolean

        Friend Sub New(binding As GridBinding, band As UltraGridBand, row As DataRow)
            Me.Binding = binding
            Me.Band = band
            DataRow = row
            ChildRows.Binding = binding
            For Each c In band.Columns
                Cells.Add(New UltraGridCell(Me, c))
            Next
        End Sub

        Public ReadOnly Property Band As UltraGridBand
        Public ReadOnly Property Cells As New CellsCollection
        Public ReadOnly Property Appearance As New Appearance

        ''' <summary>
        ''' Always returns True here, unlike Infragistics, where activation can be cancelled and
        ''' Activate then returns False.
        ''' </summary>
        Public Function Activate() As Boolean
            Binding.OnActivate(Me)
            Return True
        End Function
    End Class

    Public Class CellsCollection
        Inherits KeyedCollection(Of String, UltraGridCell)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Protected Overrides Function GetKeyForItem(item As UltraGridCell) As String
            Return item.Column.Key
        End Function
    End Class

    ''' <summary>A cell shows its data row's value until code or the user writes one, which it then keeps as written.</summary>
    Public Class UltraGridCell
        Friend ReadOnly Column As UltraGridColumn
        Private ReadOnly _row As UltraGridRow
        Private _value As Object
        Private _written As Boolean
        Private _appearance As Appearance

        Friend Sub New(row As UltraGridRow, column As UltraGridColumn)
            _row = row
            Me.Column = column
        End Sub

        ''' <summary>
        ''' A written value stays in the cell and never reaches the DataRow, and the next bind drops
        ''' it; in Infragistics, a value written to a bound cell is committed to the data source.
        ''' </summary>
        Public Property Value As Object
            Get
                Return If(_written, _value, _row.DataRow(Column.Key))
            End Get
            Set(value As Object)
                _value = value
                _written = True
                _row.Binding.Changed(False)
            End Set
        End Property

        Public ReadOnly Property Appearance As Appearance
            Get
                If _appearance Is Nothing Then _appearance = New Appearance
                Return _appearance
            End Get
        End Property

        Friend ReadOnly Property HasAppearance As Boolean
            Get
                Return _appearance IsNot Nothing
            End Get
        End Property

        ''' <summary>The value as the grid shows, prints and exports it (the column's Format applied).</summary>
        Friend ReadOnly Property Text As String
            Get
                Dim v = Value
                If v Is Nothing OrElse IsDBNull(v) Then Return ""
                If Not String.IsNullOrEmpty(Column.Format) AndAlso TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(Column.Format, CultureInfo.CurrentCulture)
                Return v.ToString()
            End Get
        End Property
    End Class

    ''' <summary>
    ''' What UltraGrid and UltraCombo share: the layout, binding to a DataSet (bands follow its relations,
    ''' columns are built before InitializeLayout), the rows, and the drawing of headers and rows.
    ''' </summary>
    Friend Class GridBinding
        Friend ReadOnly Layout As New UltraGridLayout
        Friend ReadOnly Rows As New RowsCollection
        Friend Source As Object
        Friend Active As UltraGridRow
        Friend OnLayout As Action(Of UltraGridLayout)
        Friend OnRow As Action(Of UltraGridRow)
        Friend OnActivate As Action(Of UltraGridRow)
        Private ReadOnly _owner As Control
        Private _fresh As Boolean
        Private _lines As List(Of Object)

        Friend Sub New(owner As Control)
            _owner = owner
            Rows.Binding = Me
        End Sub

        ' Setting DataSource binds at once; the DataBind that callers make right after it then has nothing new to do.
        Friend Sub SetSource(value As Object)
            Source = value
            Bind()
            _fresh = True
        End Sub

        Friend Sub DataBind()
            If _fresh Then _fresh = False Else Bind()
        End Sub

        ''' <summary>
        ''' The rows are taken once per bind, so rows added to or removed from the DataTable
        ''' afterwards show only after a later bind; the Infragistics grid follows the list's change
        ''' notifications instead.
        ''' </summary>
        Private Sub Bind()
            Layout.Bands.Clear()
            Rows.Clear()
            Active = Nothing
            Dim ds = TryCast(Source, DataSet)
            Dim t = If(ds Is Nothing, TryCast(Source, DataTable), If(ds.Tables.Count > 0, ds.Tables(0), Nothing))
            If t IsNot Nothing Then
                Dim band = AddBand(t, 0)
                If OnLayout IsNot Nothing Then OnLayout(Layout)
                For Each dr As DataRow In t.Rows
                    If dr.RowState <> DataRowState.Deleted Then Rows.Add(MakeRow(band, dr))
                Next
                If OnRow IsNot Nothing Then InitRows(Rows)
            End If
            Changed(True)
        End Sub

        Private Function AddBand(t As DataTable, level As Integer) As UltraGridBand
            Dim b As New UltraGridBand(t.TableName, -1) With {.Level = level, .BandIndex = Layout.Bands.Count}
            ' Only the Override of the designer band at the same index carries over; its columns'
            ' widths, captions and Hidden flags do not, unlike Infragistics, where serialized band
            ' settings are applied to the bound band.
            If b.Index < Layout.BandsSerializer.Count Then b.BandOverride = Layout.BandsSerializer(b.Index).Override
            Layout.Bands.Add(b)
            For Each c As DataColumn In t.Columns
                b.Columns.Add(New UltraGridColumn(c.ColumnName, c.DataType))
            Next
            For Each rel As DataRelation In t.ChildRelations
                b.Relations.Add(rel)
                b.Children.Add(AddBand(rel.ChildTable, level + 1))
            Next
            Return b
        End Function

        Private Function MakeRow(band As UltraGridBand, dr As DataRow) As UltraGridRow
            Dim r As New UltraGridRow(Me, band, dr)
            For i = 0 To band.Relations.Count - 1
                For Each child In dr.GetChildRows(band.Relations(i))
                    r.ChildRows.Add(MakeRow(band.Children(i), child))
                Next
            Next
            Return r
        End Function

        Private Sub InitRows(list As RowsCollection)
            For Each r In list
                OnRow(r)
                InitRows(r.ChildRows)
            Next
        End Sub

        Friend Sub Changed(relayout As Boolean)
            If relayout Then _lines = Nothing
            _owner.Invalidate()
        End Sub

        ''' <summary>The rows as shown, top to bottom: expanded rows are followed by a header for their child band and the child rows.</summary>
        Friend Function Lines() As List(Of Object)
            If _lines Is Nothing Then
                _lines = New List(Of Object)
                AddLines(Rows)
            End If
            Return _lines
        End Function

        Private Sub AddLines(list As RowsCollection)
            Dim band As UltraGridBand = Nothing
            For Each r In list
                If r.Band.Level > 0 AndAlso r.Band IsNot band Then _lines.Add(r.Band)
                band = r.Band
                _lines.Add(r)
                If r.Expanded Then AddLines(r.ChildRows)
            Next
        End Sub

        Friend Function Indent(b As UltraGridBand) As Integer
            Return b.Level * 20 + If(Layout.Bands.Count > 1, 18, 0)
        End Function

        Friend Function TotalWidth() As Integer
            Dim w = 0
            For Each b In Layout.Bands
                Dim x = Indent(b)
                For Each c In b.Columns
                    If Not c.Hidden Then x += c.Width
                Next
                w = Math.Max(w, x)
            Next
            Return w
        End Function

        Friend Function ColumnAt(b As UltraGridBand, x As Integer) As UltraGridColumn
            For Each c In b.Columns
                If c.Hidden Then Continue For
                If x < c.Width Then Return c
                x -= c.Width
            Next
            Return Nothing
        End Function

        Friend Function Editable(b As UltraGridBand, c As UltraGridColumn) As Boolean
            Return Layout.Override.AllowUpdate <> DefaultableBoolean.False AndAlso b.Override.AllowUpdate <> DefaultableBoolean.False AndAlso c.CellActivation = Activation.AllowEdit
        End Function

        Friend Function RowFont(f As Font) As Font
            Return If(Layout.Override.RowAppearance Is Nothing, f, Layout.Override.RowAppearance.MakeFont(f))
        End Function

        Friend Function HeaderFont(f As Font) As Font
            Return If(Layout.Override.HeaderAppearance Is Nothing, f, Layout.Override.HeaderAppearance.MakeFont(f))
        End Function

        Friend Function RowHeight(f As Font) As Integer
            Dim h = Math.Max(RowFont(f).Height + 6, Layout.Override.MinRowHeight)
            For Each b In Layout.Bands
                h = Math.Max(h, b.Override.MinRowHeight)
            Next
            Return h
        End Function

        Friend Function HeaderHeight(f As Font) As Integer
            Return HeaderFont(f).Height + 6
        End Function

        Friend Sub DrawLine(g As Graphics, line As Object, x As Integer, y As Integer, h As Integer, f As Font, active As Boolean)
            Dim r = TryCast(line, UltraGridRow)
            If r Is Nothing Then DrawHeader(g, DirectCast(line, UltraGridBand), x, y, h, f) Else DrawRow(g, r, x, y, h, f, active)
        End Sub

        Friend Sub DrawHeader(g As Graphics, b As UltraGridBand, x As Integer, y As Integer, h As Integer, f As Font)
            Dim a = Layout.Override.HeaderAppearance
            Dim font = HeaderFont(f)
            x += Indent(b)
            For Each c In b.Columns
                If c.Hidden Then Continue For
                Dim rc As New Rectangle(x, y, c.Width, h)
                g.FillRectangle(SystemBrushes.Control, rc)
                g.DrawRectangle(SystemPens.ControlDark, rc)
                DrawText(g, c.Header.Caption, font, SystemColors.ControlText, rc, If(a Is Nothing, StringAlignment.Near, a.Alignment()))
                x += c.Width
            Next
        End Sub

        Private Sub DrawRow(g As Graphics, r As UltraGridRow, x As Integer, y As Integer, h As Integer, f As Font, active As Boolean)
            Dim o = Layout.Override
            Dim look = If(active, o.ActiveRowAppearance, o.RowAppearance)
            Dim back = Pick(If(look Is Nothing, Color.Empty, look.BackColor), If(active, SystemColors.Highlight, SystemColors.Window))
            Dim fore = Pick(If(active, Color.Empty, r.Appearance.ForeColor), Pick(If(look Is Nothing, Color.Empty, look.ForeColor), If(active, SystemColors.HighlightText, SystemColors.ControlText)))
            Dim font = RowFont(f)
            x += Indent(r.Band)
            If r.ChildRows.Count > 0 Then
                Dim box As New Rectangle(x - 14, y + (h - 9) \ 2, 8, 8)
                g.DrawRectangle(Pens.Gray, box)
                g.DrawLine(Pens.Black, box.Left + 2, box.Top + 4, box.Right - 2, box.Top + 4)
                If Not r.Expanded Then g.DrawLine(Pens.Black, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2)
            End If
            Using brush As New SolidBrush(back)
                For Each c In r.Band.Columns
                    If c.Hidden Then Continue For
                    Dim rc As New Rectangle(x, y, c.Width, h)
                    g.FillRectangle(brush, rc)
                    g.DrawRectangle(Pens.Silver, rc)
                    Dim cell = r.Cells(c.Key)
                    Dim v = cell.Value
                    If c.DataType Is GetType(Boolean) AndAlso (v Is Nothing OrElse TypeOf v Is Boolean OrElse IsDBNull(v)) Then
                        Dim s = Math.Min(20, h - 4)
                        ControlPaint.DrawCheckBox(g, rc.Left + (rc.Width - s) \ 2, rc.Top + (h - s) \ 2, s, s,
                                                  If(TypeOf v Is Boolean AndAlso CBool(v), ButtonState.Checked Or ButtonState.Flat, ButtonState.Flat))
                    Else
                        Dim cf = If(cell.HasAppearance AndAlso Not active, cell.Appearance.ForeColor, Color.Empty)
                        DrawText(g, cell.Text, font, Pick(cf, fore), rc, c.CellAppearance.Alignment())
                    End If
                    x += c.Width
                Next
            End Using
        End Sub

        Private Shared Function Pick(c As Color, fallback As Color) As Color
            Return If(c.IsEmpty, fallback, c)
        End Function

        Private Shared Sub DrawText(g As Graphics, s As String, f As Font, c As Color, rc As Rectangle, align As StringAlignment)
            Using brush As New SolidBrush(c), sf As New StringFormat(StringFormatFlags.NoWrap)
                sf.Alignment = align
                sf.LineAlignment = StringAlignment.Center
                sf.Trimming = StringTrimming.EllipsisCharacter
                g.DrawString(s, f, brush, New RectangleF(rc.X + 2, rc.Y, rc.Width - 4, rc.Height), sf)
            End Using
        End Sub
    End Class

    ''' <summary>A grid of the bound DataSet: click selects the active row, the box left of a parent row opens its children, a click on a Boolean cell ticks it.</summary>
    Public Class UltraGrid
        Inherits Control
        Implements ISupportInitialize
        Friend ReadOnly Binding As GridBinding
        Private ReadOnly _v As New VScrollBar With {.Dock = DockStyle.Right}
        Private ReadOnly _h As New HScrollBar With {.Dock = DockStyle.Bottom}

        Public Event InitializeLayout As InitializeLayoutEventHandler
        Public Event InitializeRow As InitializeRowEventHandler
        Public Event InitializePrint As InitializePrintEventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            Binding = New GridBinding(Me) With {
                .OnLayout = Sub(l) RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(l)),
                .OnRow = Sub(r) RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(r)),
                .OnActivate = Sub(r) ActiveRow = r}
            Controls.Add(_v)
            Controls.Add(_h)
            AddHandler _v.ValueChanged, Sub() Invalidate()
            AddHandler _h.ValueChanged, Sub() Invalidate()
        End Sub

        Public Property DataSource As Object
            Get
                Return Binding.Source
            End Get
            Set(value As Object)
                Binding.SetSource(value)
            End Set
        End Property

        Public Sub DataBind()
            Binding.DataBind()
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout
            Get
                Return Binding.Layout
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return Binding.Rows
            End Get
        End Property

        Public Property ActiveRow As UltraGridRow
            Get
                Return Binding.Active
            End Get
            Set(value As UltraGridRow)
                Binding.Active = value
                UpdateScrollBars()
                Dim i = Binding.Lines().IndexOf(value)
                If i >= 0 AndAlso i < _v.Value Then _v.Value = i
                If i >= _v.Value + VisibleLines() Then _v.Value = Math.Min(_v.Maximum, i - VisibleLines() + 1)
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Friend Sub OnInitializePrint(e As CancelablePrintEventArgs)
            RaiseEvent InitializePrint(Me, e)
        End Sub

        Private Function VisibleLines() As Integer
            Return Math.Max(1, (ClientSize.Height - If(_h.Visible, _h.Height, 0) - Binding.HeaderHeight(Font)) \ Binding.RowHeight(Font))
        End Function

        Private Sub UpdateScrollBars()
            Dim count = Binding.Lines().Count
            _v.LargeChange = VisibleLines()
            _v.Maximum = Math.Max(0, count - 1)
            _v.Visible = count > _v.LargeChange
            Dim room = Math.Max(1, ClientSize.Width - If(_v.Visible, _v.Width, 0))
            _h.LargeChange = room
            _h.Maximum = Binding.TotalWidth()
            _h.Visible = _h.Maximum > room
            If Not _h.Visible Then _h.Value = 0
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            UpdateScrollBars()
            Dim g = e.Graphics
            g.Clear(BackColor)
            If Binding.Layout.Bands.Count = 0 Then Return
            Dim lines = Binding.Lines()
            Dim rh = Binding.RowHeight(Font), y = Binding.HeaderHeight(Font)
            For i = _v.Value To lines.Count - 1
                If y > ClientSize.Height Then Exit For
                Binding.DrawLine(g, lines(i), -_h.Value, y, rh, Font, lines(i) Is Binding.Active)
                y += rh
            Next
            Binding.DrawHeader(g, Binding.Layout.Bands(0), -_h.Value, 0, Binding.HeaderHeight(Font), Font)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim hh = Binding.HeaderHeight(Font)
            ' A click on the header row does nothing here, so HeaderClickAction never sorts,
            ' unlike in Infragistics.
            If e.Y < hh Then Return
            Dim lines = Binding.Lines()
            Dim i = _v.Value + (e.Y - hh) \ Binding.RowHeight(Font)
            If i >= lines.Count Then Return
            Dim r = TryCast(lines(i), UltraGridRow)
            If r Is Nothing Then Return
            Dim x = e.X + _h.Value - Binding.Indent(r.Band)
            If x < 0 Then
                r.Expanded = Not r.Expanded
                Binding.Changed(True)
                Return
            End If
            ActiveRow = r
            Dim c = Binding.ColumnAt(r.Band, x)
            ' Only Boolean cells can be changed by clicking; other editable cells get no in-place
            ' editor here, unlike the Infragistics grid.
            If c IsNot Nothing AndAlso c.DataType Is GetType(Boolean) AndAlso Binding.Editable(r.Band, c) Then
                Dim cell = r.Cells(c.Key)
                cell.Value = Not (TypeOf cell.Value Is Boolean AndAlso CBool(cell.Value))
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            _v.Value = Math.Max(0, Math.Min(Math.Max(0, _v.Maximum - _v.LargeChange + 1), _v.Value - Math.Sign(e.Delta) * 3))
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Return keyData = Keys.Up OrElse keyData = Keys.Down OrElse MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode <> Keys.Up AndAlso e.KeyCode <> Keys.Down Then Return
            Dim lines = Binding.Lines()
            Dim i = lines.IndexOf(Binding.Active)
            Dim stepBy = If(e.KeyCode = Keys.Up, -1, 1)
            i += stepBy
            While i >= 0 AndAlso i < lines.Count
                If TypeOf lines(i) Is UltraGridRow Then
                    ActiveRow = DirectCast(lines(i), UltraGridRow)
                    Return
                End If
                i += stepBy
            End While
        End Sub
    End Class

    ''' <summary>A drop-down of the bound table's rows (its visible columns side by side); Value is the ValueMember of the chosen row.</summary>
    Public Class UltraCombo
        Inherits ComboBox
        Implements ISupportInitialize
        Private ReadOnly _b As GridBinding
        Private _value As Object
        Private _busy As Boolean
        Private _typed As Boolean
        Private _appearance As New Appearance

        Public Event InitializeLayout As InitializeLayoutEventHandler
        Public Event ValueChanged As EventHandler
        Public Event ItemNotInList As Infragistics.Win.UltraWinEditors.ItemNotInListEventHandler

        Public Shadows Property ValueMember As String
        Public Shadows Property DisplayMember As String
        ''' <summary>
        ''' ButtonAppearance and CheckedListSettings are only stored; the drop-down never shows
        ''' check boxes here, unlike Infragistics with a CheckStateMember set.
        ''' </summary>
        Public Property ButtonAppearance As Appearance
        Public ReadOnly Property CheckedListSettings As New CheckedListSettings

        Public Sub New()
            DrawMode = DrawMode.OwnerDrawFixed
            ItemHeight = Font.Height + 4
            _b = New GridBinding(Me) With {
                .OnLayout = Sub(l) RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(l)),
                .OnActivate = Sub(r) SetValue(RowValue(r))}
        End Sub

        Public Property Appearance As Appearance
            Get
                Return _appearance
            End Get
            Set(value As Appearance)
                _appearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property

        Public Shadows Property DataSource As Object
            Get
                Return _b.Source
            End Get
            Set(value As Object)
                _b.SetSource(value)
                Fill()
            End Set
        End Property

        Public Sub DataBind()
            _b.DataBind()
            Fill()
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout
            Get
                Return _b.Layout
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return _b.Rows
            End Get
        End Property

        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                SetValue(value)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Function Cell(r As UltraGridRow, member As String) As UltraGridCell
            If Not String.IsNullOrEmpty(member) AndAlso r.Cells.Contains(member) Then Return r.Cells(member)
            Return r.Cells(0)
        End Function

        Private Function RowValue(r As UltraGridRow) As Object
            Return Cell(r, ValueMember).Value
        End Function

        Friend Function RowText(r As UltraGridRow) As String
            Return Cell(r, If(String.IsNullOrEmpty(DisplayMember), ValueMember, DisplayMember)).Text
        End Function

        Private Shared Function Same(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Dim ta = Type.GetTypeCode(a.GetType()), tb = Type.GetTypeCode(b.GetType())
            If ta >= TypeCode.SByte AndAlso ta <= TypeCode.Decimal AndAlso tb >= TypeCode.SByte AndAlso tb <= TypeCode.Decimal Then Return CDec(a) = CDec(b)
            Return a.Equals(b) OrElse a.ToString() = b.ToString()
        End Function

        ' Selects the row holding the value; a value no row holds is kept and shown as text.
        Private Sub SetValue(v As Object)
            If IsDBNull(v) Then v = Nothing
            Dim index = -1
            For i = 0 To _b.Rows.Count - 1
                If v IsNot Nothing AndAlso Same(RowValue(_b.Rows(i)), v) Then index = i : Exit For
            Next
            _busy = True
            SelectedIndex = index
            If index < 0 Then Text = If(v Is Nothing, "", v.ToString())
            _busy = False
            ChangeValue(If(index < 0, v, RowValue(_b.Rows(index))))
        End Sub

        Private Sub ChangeValue(v As Object)
            If Same(_value, v) Then Return
            _value = v
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub Fill()
            Dim shown = Text
            _busy = True
            BeginUpdate()
            Items.Clear()
            Dim width = 0
            For Each r In _b.Rows
                Items.Add(New Entry(Me, r))
            Next
            If _b.Layout.Bands.Count > 0 Then
                For Each c In _b.Layout.Bands(0).Columns
                    If Not c.Hidden Then width += c.Width
                Next
            End If
            DropDownWidth = Math.Max(Me.Width, width + SystemInformation.VerticalScrollBarWidth)
            EndUpdate()
            _busy = False
            If _value Is Nothing Then Text = shown Else SetValue(_value)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If _busy OrElse SelectedIndex < 0 OrElse SelectedIndex >= _b.Rows.Count Then Return
            _typed = False
            ChangeValue(RowValue(_b.Rows(SelectedIndex)))
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            _typed = True
        End Sub

        ' Typed text is matched against the display texts when the user leaves the combo.
        Protected Overrides Sub OnLeave(e As EventArgs)
            MyBase.OnLeave(e)
            If Not _typed Then Return
            _typed = False
            For Each r In _b.Rows
                If String.Equals(RowText(r), Text, StringComparison.CurrentCultureIgnoreCase) Then SetValue(RowValue(r)) : Return
            Next
            If Text <> "" Then
                ChangeValue(Text)
                RaiseEvent ItemNotInList(Me, New Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs())
            End If
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            ItemHeight = Font.Height + 4
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 OrElse e.Index >= _b.Rows.Count Then Return
            Dim r = _b.Rows(e.Index)
            Dim fore = If((e.State And DrawItemState.Selected) <> 0, SystemColors.HighlightText, ForeColor)
            Dim x = e.Bounds.X
            For Each c In r.Band.Columns
                If c.Hidden Then Continue For
                TextRenderer.DrawText(e.Graphics, r.Cells(c.Key).Text, e.Font, New Rectangle(x + 2, e.Bounds.Y, c.Width - 4, e.Bounds.Height), fore,
                                      TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
                x += c.Width
            Next
        End Sub

        Private Class Entry
            Private ReadOnly _combo As UltraCombo
            Private ReadOnly _row As UltraGridRow

            Friend Sub New(combo As UltraCombo, row As UltraGridRow)
                _combo = combo
                _row = row
            End Sub

            Public Overrides Function ToString() As String
                Return _combo.RowText(_row)
            End Function
        End Class
    End Class

    Public Delegate Sub InitializeLayoutEventHandler(sender As Object, e As InitializeLayoutEventArgs)
    Public Delegate Sub InitializeRowEventHandler(sender As Object, e As InitializeRowEventArgs)
    Public Delegate Sub InitializePrintEventHandler(sender As Object, e As CancelablePrintEventArgs)

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs

        Friend Sub New(layout As UltraGridLayout)
            Me.Layout = layout
        End Sub

        Public ReadOnly Property Layout As UltraGridLayout
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs

        Friend Sub New(row As UltraGridRow)
            Me.Row = row
        End Sub

        Public ReadOnly Property Row As UltraGridRow
    End Class

    Public Class CancelablePrintEventArgs
        Inherits CancelEventArgs

        Friend Sub New(info As LogicalPageLayoutInfo, document As PrintDocument)
            DefaultLogicalPageLayoutInfo = info
            PrintDocument = document
        End Sub

        Public ReadOnly Property DefaultLogicalPageLayoutInfo As LogicalPageLayoutInfo
        Public ReadOnly Property PrintDocument As PrintDocument
    End Class

    Public Class LogicalPageLayoutInfo
        Public Property FitWidthToPages As Integer
        Public Property PageHeader As String
        Public Property PageHeaderHeight As Integer
        Public ReadOnly Property PageHeaderAppearance As New Appearance
    End Class

    ''' <summary>Prints the grid's rows as shown, under the page header that the grid's InitializePrint handler sets.</summary>
    Public Class UltraGridPrintDocument
        Inherits PrintDocument
        Private _info As New LogicalPageLayoutInfo
        Private _next As Integer

        Public Property Grid As UltraGrid

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            _info = New LogicalPageLayoutInfo
            _next = 0
            If Grid Is Nothing Then Return
            Dim args As New CancelablePrintEventArgs(_info, Me)
            Grid.OnInitializePrint(args)
            e.Cancel = args.Cancel
        End Sub

        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            If Grid Is Nothing OrElse Grid.Binding.Layout.Bands.Count = 0 Then Return
            Dim g = e.Graphics, m = e.MarginBounds, b = Grid.Binding, top = m.Top
            If Not String.IsNullOrEmpty(_info.PageHeader) Then
                Dim f = _info.PageHeaderAppearance.MakeFont(Grid.Font)
                Dim h = Math.Max(_info.PageHeaderHeight, f.Height)
                Using sf As New StringFormat With {.Alignment = _info.PageHeaderAppearance.Alignment(), .LineAlignment = StringAlignment.Center}
                    g.DrawString(_info.PageHeader, f, Brushes.Black, New RectangleF(m.Left, top, m.Width, h), sf)
                End Using
                top += h
            End If
            Dim scale = 1.0F, width = b.TotalWidth()
            ' Any FitWidthToPages above zero shrinks a too-wide grid to a single page width here,
            ' whereas Infragistics spreads it over that many pages.
            If _info.FitWidthToPages > 0 AndAlso width > m.Width Then scale = CSng(m.Width / width)
            Dim state = g.Save()
            g.TranslateTransform(m.Left, top)
            g.ScaleTransform(scale, scale)
            Dim lines = b.Lines(), rh = b.RowHeight(Grid.Font), hh = b.HeaderHeight(Grid.Font)
            b.DrawHeader(g, b.Layout.Bands(0), 0, 0, hh, Grid.Font)
            Dim y = hh, limit = (m.Bottom - top) / scale
            While _next < lines.Count AndAlso (y = hh OrElse y + rh <= limit)
                b.DrawLine(g, lines(_next), 0, y, rh, Grid.Font, False)
                y += rh
                _next += 1
            End While
            g.Restore(state)
            e.HasMorePages = _next < lines.Count
        End Sub
    End Class

    Public Enum ScrollStyle
        [Default]
        Immediate
    End Enum

    Public Enum ScrollBounds
        [Default]
        ScrollToFill
    End Enum

    Public Enum HeaderClickAction
        [Default]
        SortMulti
    End Enum

    Public Enum CellClickAction
        [Default]
        EditAndSelectText
        RowSelect
    End Enum

    Public Enum ViewStyleBand
        [Default]
        OutlookGroupBy
    End Enum

    Public Enum Activation
        AllowEdit
        NoEdit
        Disabled
    End Enum

    Public Enum AllowAddNew
        [Default]
        No
        Yes
    End Enum

    Public Enum AllowRowSummaries
        [Default]
        [False]
    End Enum

    Public Enum RowSizing
        [Default]
        Fixed
        Free
        AutoFixed
    End Enum

    <Flags>
    Public Enum SummaryDisplayAreas
        [Default] = 0
        Bottom = 4
        BottomFixed = 8
    End Enum

End Namespace

Namespace Global.Infragistics.Win.UltraWinGrid.ExcelExport

    ''' <summary>Writes the grid's visible columns (captions) and rows (values as shown) as an Excel 2003 XML workbook.</summary>
    Public Class UltraGridExcelExporter
        Inherits Component
        Private Const Ns = "urn:schemas-microsoft-com:office:spreadsheet"

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>
        ''' Writes Excel 2003 XML Spreadsheet markup whatever the file name's extension and returns
        ''' Nothing, whereas the Infragistics exporter writes a binary or Open XML workbook and
        ''' returns it.
        ''' </summary>
        Public Function Export(grid As UltraGrid, fileName As String) As Object
            Dim b = grid.Binding
            Using w = XmlWriter.Create(fileName, New XmlWriterSettings With {.Indent = True})
                w.WriteStartDocument()
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("Workbook", Ns)
                w.WriteAttributeString("xmlns", "ss", Nothing, Ns)
                w.WriteStartElement("Worksheet", Ns)
                w.WriteAttributeString("Name", Ns, "Sheet1")
                w.WriteStartElement("Table", Ns)
                If b.Layout.Bands.Count > 0 Then
                    WriteRow(w, b.Layout.Bands(0), Nothing)
                    For Each line In b.Lines()
                        Dim r = TryCast(line, UltraGridRow)
                        If r Is Nothing Then WriteRow(w, DirectCast(line, UltraGridBand), Nothing) Else WriteRow(w, r.Band, r)
                    Next
                End If
                w.WriteEndDocument()
            End Using
            Return Nothing
        End Function

        ' A header row when r is Nothing; child bands start one empty cell further right per level.
        Private Shared Sub WriteRow(w As XmlWriter, band As UltraGridBand, r As UltraGridRow)
            w.WriteStartElement("Row", Ns)
            For i = 1 To band.Level
                w.WriteElementString("Cell", Ns, "")
            Next
            For Each c In band.Columns
                If c.Hidden Then Continue For
                Dim kind = "String", text = c.Header.Caption
                If r IsNot Nothing Then
                    Dim cell = r.Cells(c.Key), v = cell.Value
                    text = cell.Text
                    Dim code = If(v Is Nothing, TypeCode.Empty, Type.GetTypeCode(v.GetType()))
                    If code >= TypeCode.SByte AndAlso code <= TypeCode.Decimal AndAlso String.IsNullOrEmpty(c.Format) Then
                        kind = "Number"
                        text = Convert.ToString(v, CultureInfo.InvariantCulture)
                    End If
                End If
                w.WriteStartElement("Cell", Ns)
                w.WriteStartElement("Data", Ns)
                w.WriteAttributeString("Type", Ns, kind)
                w.WriteString(text)
                w.WriteEndElement()
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        End Sub
    End Class

End Namespace
