' Stand-in for the Infragistics WinForms controls (not to be had here): appearances, labels, buttons,
' editors, the calendar combo and the print preview dialog, each built on its WinForms counterpart.
Imports System.Drawing.Printing

Namespace Global.Infragistics.Win

    ''' <summary>Colours, font and alignment for a control or a grid part; an unset colour is Empty.</summary>
    Public Class Appearance
        Public Property BackColor As Color
        ''' <summary>
        ''' In this stub, BackColor2, BackGradientStyle, BackGradientAlignment, BorderColor and
        ''' TextTrimming are only stored, because ApplyTo never reads them, so the control gets a
        ''' flat background with no gradient or border colour, unlike Infragistics, which paints
        ''' them.
        ''' </summary>
        Public Property BackColor2 As Color
        Public Property BackGradientStyle As GradientStyle
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BorderColor As Color
        Public Property ForeColor As Color
        Public Property Image As Object
        Public Property TextHAlign As HAlign
        Public Property TextVAlignAsString As String
        Public Property TextTrimming As TextTrimming
        Public ReadOnly Property FontData As New FontData

        Public Property TextHAlignAsString As String
            Get
                Return TextHAlign.ToString()
            End Get
            Set(value As String)
                TextHAlign = CType([Enum].Parse(GetType(HAlign), value, True), HAlign)
            End Set
        End Property

        ''' <summary>The given font changed by what FontData sets (name, size, bold).</summary>
        Friend Function MakeFont(f As Font) As Font
            If FontData.SizeInPoints <= 0 AndAlso FontData.Bold = DefaultableBoolean.Default AndAlso String.IsNullOrEmpty(FontData.Name) Then Return f
            Dim style = f.Style
            If FontData.Bold = DefaultableBoolean.True Then style = style Or FontStyle.Bold
            If FontData.Bold = DefaultableBoolean.False Then style = style And Not FontStyle.Bold
            Return New Font(If(String.IsNullOrEmpty(FontData.Name), f.FontFamily.Name, FontData.Name),
                            If(FontData.SizeInPoints > 0, FontData.SizeInPoints, f.SizeInPoints), style)
        End Function

        Friend Function Alignment() As StringAlignment
            Return If(TextHAlign = HAlign.Center, StringAlignment.Center, If(TextHAlign = HAlign.Right, StringAlignment.Far, StringAlignment.Near))
        End Function

        Friend Sub ApplyTo(c As Control)
            If Not ForeColor.IsEmpty Then c.ForeColor = ForeColor
            If Not BackColor.IsEmpty AndAlso (BackColor.A = 255 OrElse TypeOf c Is Label) Then c.BackColor = BackColor
            c.Font = MakeFont(c.Font)
            Dim l = TryCast(c, Label)
            If l Is Nothing Then Return
            If TypeOf Image Is Image Then l.Image = DirectCast(Image, Image)
            If TextHAlign = HAlign.Default AndAlso TextVAlignAsString Is Nothing Then Return
            Dim row = Array.IndexOf({"top", "middle", "bottom"}, If(TextVAlignAsString, "top").ToLowerInvariant())
            l.TextAlign = CType(CInt(2 ^ (Math.Max(row, 0) * 4 + Alignment())), ContentAlignment)
        End Sub
    End Class

    Public Class FontData
        Public Property SizeInPoints As Single
        Public Property Bold As DefaultableBoolean
        Public Property Name As String
    End Class

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        None
        Solid
        Dotted
        Rounded1Etched
        Rounded3
        Rounded4
        SolidAutoErase
    End Enum

    Public Enum GradientStyle
        [Default]
        None
        Horizontal
        Vertical
    End Enum

    Public Enum GradientAlignment
        [Default]
        Element
    End Enum

    Public Enum TextTrimming
        [Default]
        EllipsisCharacter
    End Enum

    Public Enum HeaderStyle
        [Default]
        WindowsXPCommand
        XPThemed
    End Enum

    Public Enum HAlign
        [Default]
        Left
        Center
        Right
    End Enum

End Namespace

Namespace Global.Infragistics.Win.Misc

    Public Class UltraLabel
        Inherits Label
        Private _appearance As New Infragistics.Win.Appearance

        Public Property Appearance As Infragistics.Win.Appearance
            Get
                Return _appearance
            End Get
            Set(value As Infragistics.Win.Appearance)
                ' The appearance is copied onto the label only here, so later changes to the
                ' object's properties do not reach the label in this stub, unlike Infragistics,
                ' where the control follows changes to its Appearance.
                _appearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property
    End Class

    Public Class UltraButton
        Inherits Button
    End Class

End Namespace

Namespace Global.Infragistics.Win.UltraWinEditors

    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraCheckEditor
        Inherits CheckBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Delegate Sub ItemNotInListEventHandler(sender As Object, e As ValidationErrorEventArgs)

    Public Class ValidationErrorEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace Global.Infragistics.Win.UltraWinSchedule

    Public Class UltraCalendarCombo
        Inherits DateTimePicker
        Implements ISupportInitialize
        Private _appearance As New Infragistics.Win.Appearance

        Public Sub New()
            Format = DateTimePickerFormat.Short
        End Sub

        ''' <summary>
        ''' Buttons added here are kept but never shown in this stub, unlike Infragistics, which
        ''' shows its date buttons in the drop-down.
        ''' </summary>
        Public ReadOnly Property DateButtons As New DateButtonsCollection
        Public Property NonAutoSizeHeight As Integer

        Public Property Appearance As Infragistics.Win.Appearance
            Get
                Return _appearance
            End Get
            Set(value As Infragistics.Win.Appearance)
                ' As with UltraLabel, the appearance is applied once when set, so later edits to
                ' its properties leave this stub's picker unchanged, unlike Infragistics, which
                ' follows them.
                _appearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class DateButtonsCollection
        Inherits ObjectModel.Collection(Of CalendarCombo.DateButton)
    End Class

End Namespace

Namespace Global.Infragistics.Win.UltraWinSchedule.CalendarCombo

    Public Class DateButton
    End Class

End Namespace

Namespace Global.Infragistics.Win.Printing

    ''' <summary>A preview window around a PrintPreviewControl, with Print and Close buttons.</summary>
    Public Class UltraPrintPreviewDialog
        Inherits Form
        Private ReadOnly _view As New PrintPreviewControl With {.Dock = DockStyle.Fill}
        Public ReadOnly Property PreviewSettings As PreviewSettings

        Public Sub New()
            PreviewSettings = New PreviewSettings(_view)
            Size = New Size(900, 700)
            Text = "Print Preview"
            Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
            Dim print As New Button With {.Text = "Print"}
            Dim close As New Button With {.Text = "Close", .DialogResult = DialogResult.Cancel}
            AddHandler print.Click, AddressOf PrintClick
            bar.Controls.AddRange({print, close})
            Controls.Add(_view)
            Controls.Add(bar)
            CancelButton = close
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property Document As PrintDocument
            Get
                Return _view.Document
            End Get
            Set(value As PrintDocument)
                _view.Document = value
            End Set
        End Property

        ' Each showing previews the document afresh, so the pages follow the grid as it is now.
        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            _view.InvalidatePreview()
        End Sub

        Private Sub PrintClick(sender As Object, e As EventArgs)
            Try
                ' The preview leaves its own controller on the document; printing needs the standard one.
                Document.PrintController = New StandardPrintController()
                Document.Print()
            Catch ex As Exception
                MessageBox.Show(Me, ex.Message, Text)
            End Try
        End Sub
    End Class

    Public Class PreviewSettings
        Private ReadOnly _view As PrintPreviewControl

        Friend Sub New(view As PrintPreviewControl)
            _view = view
        End Sub

        Public Property Zoom As Double
            Get
                Return _view.Zoom
            End Get
            Set(value As Double)
                _view.Zoom = value
            End Set
        End Property
    End Class

End Namespace
