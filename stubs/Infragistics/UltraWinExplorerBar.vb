' Stand-in for the Infragistics explorer bar (not to be had here): a side menu that draws its groups'
' visible items (image and text) and raises ItemClick with the clicked item.

Namespace Global.Infragistics.Win.UltraWinExplorerBar

    Public Class UltraExplorerBar
        Inherits ScrollableControl
        Implements ISupportInitialize
        Private ReadOnly _hits As New List(Of KeyValuePair(Of Rectangle, UltraExplorerBarItem))

        Public Event ItemClick As ItemClickEventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            Groups = New UltraExplorerBarGroupsCollection(Me)
            AutoScroll = True
        End Sub

        Public ReadOnly Property Groups As UltraExplorerBarGroupsCollection
        ''' <summary>
        ''' GroupSettings and Style are only stored here and change nothing in the drawing, whereas
        ''' the Infragistics control renders differently for each style.
        ''' </summary>
        Public ReadOnly Property GroupSettings As New UltraExplorerBarGroupSettings
        Public Property ImageSizeLarge As New Size(32, 32)
        Public Property Style As UltraExplorerBarStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics, y = AutoScrollPosition.Y, th = Font.Height
            g.Clear(SystemColors.ControlLight)
            _hits.Clear()
            Using bold As New Font(Font, FontStyle.Bold)
                ' Every group is drawn open with all its visible items, whatever the Style; in
                ' Infragistics, groups can be collapsed, and the Listbar style shows only the
                ' selected group's items.
                For Each grp In Groups
                    Dim head As New Rectangle(0, y, Width, th + 10)
                    g.FillRectangle(SystemBrushes.ActiveCaption, head)
                    TextRenderer.DrawText(g, grp.Text, bold, head, SystemColors.ActiveCaptionText, TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
                    y = head.Bottom + 4
                    For Each item In grp.Items
                        If Not item.Visible Then Continue For
                        Dim box As New Rectangle(4, y, Width - 8, ImageSizeLarge.Height + th + 14)
                        ControlPaint.DrawButton(g, box, ButtonState.Normal)
                        Dim look = item.Settings.AppearancesLarge.Appearance
                        If look IsNot Nothing AndAlso TypeOf look.Image Is Image Then
                            g.DrawImage(DirectCast(look.Image, Image), New Rectangle(box.X + (box.Width - ImageSizeLarge.Width) \ 2, box.Y + 4, ImageSizeLarge.Width, ImageSizeLarge.Height))
                        End If
                        TextRenderer.DrawText(g, item.Text, Font, New Rectangle(box.X, box.Bottom - th - 8, box.Width, th + 4), ForeColor, TextFormatFlags.HorizontalCenter)
                        _hits.Add(New KeyValuePair(Of Rectangle, UltraExplorerBarItem)(box, item))
                        y = box.Bottom + 4
                    Next
                Next
            End Using
            ' Items that don't fit scroll into view.
            If AutoScrollMinSize.Height <> y - AutoScrollPosition.Y Then AutoScrollMinSize = New Size(0, y - AutoScrollPosition.Y)
        End Sub

        Protected Overrides Sub OnScroll(se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            For Each hit In _hits
                If hit.Key.Contains(e.Location) Then
                    RaiseEvent ItemClick(Me, New ItemEventArgs(hit.Value))
                    Return
                End If
            Next
        End Sub
    End Class

    ''' <summary>Groups by position or by key; a key that no group has throws, as in a keyed collection.</summary>
    Public Class UltraExplorerBarGroupsCollection
        Inherits ObjectModel.Collection(Of UltraExplorerBarGroup)
        Private ReadOnly _bar As UltraExplorerBar

        Friend Sub New(bar As UltraExplorerBar)
            _bar = bar
        End Sub

        Public Sub AddRange(groups As UltraExplorerBarGroup())
            For Each g In groups
                Add(g)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As UltraExplorerBarGroup
            Get
                For Each g In Me
                    If String.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase) Then Return g
                Next
                Throw New KeyNotFoundException("No group has the key '" & key & "'.")
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As UltraExplorerBarGroup)
            item.Bar = _bar
            MyBase.InsertItem(index, item)
            _bar.Invalidate()
        End Sub
    End Class

    Public Class UltraExplorerBarGroupSettings
        Public Property Style As GroupStyle
    End Class

    Public Class UltraExplorerBarGroup
        Friend Bar As UltraExplorerBar

        Public Sub New()
            Items = New UltraExplorerBarItemsCollection(Me)
        End Sub

        Public ReadOnly Property Items As UltraExplorerBarItemsCollection
        Public Property Key As String
        Public Property Text As String
    End Class

    ''' <summary>Items by key; a key that no item has throws, as in a keyed collection.</summary>
    Public Class UltraExplorerBarItemsCollection
        Inherits ObjectModel.Collection(Of UltraExplorerBarItem)
        Private ReadOnly _group As UltraExplorerBarGroup

        Friend Sub New(group As UltraExplorerBarGroup)
            _group = group
        End Sub

        Public Sub AddRange(items As UltraExplorerBarItem())
            For Each i In items
                Add(i)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As UltraExplorerBarItem
            Get
                For Each i In Me
                    If String.Equals(i.Key, key, StringComparison.OrdinalIgnoreCase) Then Return i
                Next
                Throw New KeyNotFoundException("No item has the key '" & key & "'.")
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As UltraExplorerBarItem)
            item.Group = _group
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class UltraExplorerBarItem
        Friend Group As UltraExplorerBarGroup
        Private _visible As Boolean = True

        Public Property Key As String
        Public Property Text As String
        Public ReadOnly Property Settings As New UltraExplorerBarItemSettings

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If Group IsNot Nothing AndAlso Group.Bar IsNot Nothing Then Group.Bar.Invalidate()
            End Set
        End Property
    End Class

    Public Class UltraExplorerBarItemSettings
        Public ReadOnly Property AppearancesLarge As New AppearancesHolder
    End Class

    Public Class AppearancesHolder
        Public Property Appearance As Infragistics.Win.Appearance
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemEventArgs)

    Public Class ItemEventArgs
        Inherits EventArgs

        Friend Sub New(item As UltraExplorerBarItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As UltraExplorerBarItem
    End Class

    Public Enum UltraExplorerBarStyle
        [Default]
        ExplorerBar
        Listbar
    End Enum

    Public Enum GroupStyle
        [Default]
        LargeImagesWithText
        LargeImagesWithTextBelow
        SmallImagesWithText
        ControlContainer
    End Enum

End Namespace
