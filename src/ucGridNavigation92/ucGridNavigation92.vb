Namespace Global.ucGridNavigation92

    ''' <summary>
    ''' The record bar docked under a report grid: First, Previous, Next and Last move MyGrid's active
    ''' row through its top-level rows. The forms attach the grid after each bind, so the buttons are
    ''' enabled by the row count at that moment, and the label shows how many rows there are.
    ''' </summary>
    Public Class ucGridNavigation92
        Inherits UserControl

        Private m_Grid As Infragistics.Win.UltraWinGrid.UltraGrid
        Private ReadOnly lblRows As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly btnFirst As New Button With {.Text = "|<  First"}
        Private ReadOnly btnPrevious As New Button With {.Text = "<  Previous"}
        Private ReadOnly btnNext As New Button With {.Text = "Next  >"}
        Private ReadOnly btnLast As New Button With {.Text = "Last  >|"}

        Public Sub New()
            Controls.Add(lblRows)
            For Each btn As Button In New Button() {btnLast, btnNext, btnPrevious, btnFirst}
                btn.Dock = DockStyle.Left
                btn.Width = 90
                Controls.Add(btn)
            Next
            AddHandler btnFirst.Click, Sub() MoveTo(0)
            AddHandler btnPrevious.Click, Sub() MoveTo(Math.Max(CurrentIndex() - 1, 0))
            AddHandler btnNext.Click, Sub() MoveTo(CurrentIndex() + 1)
            AddHandler btnLast.Click, Sub() MoveTo(Integer.MaxValue)
            ShowState()
        End Sub

        Public Property MyGrid() As Infragistics.Win.UltraWinGrid.UltraGrid
            Get
                Return m_Grid
            End Get
            Set(ByVal value As Infragistics.Win.UltraWinGrid.UltraGrid)
                m_Grid = value
                ShowState()
            End Set
        End Property

        ' -1 when no top-level row is active.
        Private Function CurrentIndex() As Integer
            If m_Grid Is Nothing OrElse m_Grid.ActiveRow Is Nothing Then Return -1
            Return m_Grid.Rows.IndexOf(m_Grid.ActiveRow)
        End Function

        Private Sub MoveTo(ByVal intIndex As Integer)
            If m_Grid Is Nothing OrElse m_Grid.Rows.Count = 0 Then Exit Sub
            m_Grid.ActiveRow = m_Grid.Rows(Math.Min(intIndex, m_Grid.Rows.Count - 1))
        End Sub

        Private Sub ShowState()
            Dim intCount As Integer = If(m_Grid Is Nothing, 0, m_Grid.Rows.Count)
            For Each btn As Button In New Button() {btnFirst, btnPrevious, btnNext, btnLast}
                btn.Enabled = intCount > 0
            Next
            lblRows.Text = "   " & intCount & If(intCount = 1, " row", " rows")
        End Sub

    End Class

End Namespace
