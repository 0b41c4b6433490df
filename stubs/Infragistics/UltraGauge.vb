' Stand-in for the Infragistics radial gauge (not to be had here): draws each radial gauge's dial,
' ranges, tick marks, labels and needle at its marker value, and repaints when a marker value changes.
Imports System.Collections.ObjectModel
Imports Infragistics.UltraGauge.Resources

Namespace Global.Infragistics.Win.UltraWinGauge

    Public Class UltraGauge
        Inherits Control

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            Gauges = New GaugesCollection(Me)
        End Sub

        Public ReadOnly Property Gauges As GaugesCollection

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' This stub paints only radial gauges. Any other gauge type added to Gauges draws
            ' nothing, unlike Infragistics, which also renders its linear and digital gauges.
            For Each g In Gauges
                Dim radial = TryCast(g, RadialGauge)
                If radial IsNot Nothing Then radial.Draw(e.Graphics, ClientRectangle)
            Next
        End Sub
    End Class

End Namespace

Namespace Global.Infragistics.UltraGauge.Resources

    Public Class GaugesCollection
        Inherits Collection(Of Gauge)
        Private ReadOnly _owner As Control

        Friend Sub New(owner As Control)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Gauge)
            item.Owner = _owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class Gauge
        Friend Owner As Control
    End Class

    Public Class RadialGauge
        Inherits Gauge

        Public Sub New()
            Scales = New RadialGaugeScaleCollection(Me)
        End Sub

        Public ReadOnly Property Dial As New GaugeDial
        Public ReadOnly Property OverDial As New GaugeDial
        Public ReadOnly Property Scales As RadialGaugeScaleCollection

        Friend Sub Draw(g As Graphics, bounds As Rectangle)
            Dim r = (Math.Min(bounds.Width, bounds.Height) - 2) / 2.0F
            Dim c As New PointF(bounds.X + bounds.Width / 2.0F, bounds.Y + bounds.Height / 2.0F)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Using fill As New SolidBrush(BrushElement.MainColor(Dial.BrushElements, Color.Gainsboro)),
                  rim As New Pen(BrushElement.MainColor(Dial.StrokeElement.BrushElements, Color.Silver), Math.Max(1.0F, Dial.StrokeElement.Thickness))
                g.FillEllipse(fill, c.X - r, c.Y - r, 2 * r, 2 * r)
                g.DrawEllipse(rim, c.X - r, c.Y - r, 2 * r, 2 * r)
            End Using
            For Each s In Scales
                s.Draw(g, c, r)
            Next
        End Sub
    End Class

    Public Class GaugeDial
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public ReadOnly Property StrokeElement As New StrokeElement
    End Class

    Public Class StrokeElement
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public Property Thickness As Single
    End Class

    Public Class BrushElementCollection
        Inherits Collection(Of BrushElement)
    End Class

    ''' <summary>A fill; the stand-in paints each with one colour taken from it.</summary>
    Public MustInherit Class BrushElement
        ''' <summary>
        ''' This stub reduces every brush element to one solid colour. A simple gradient paints the
        ''' average of its two colours, a radial gradient paints its surround colour, and a
        ''' multi-stop fill paints its first stop, so every fill comes out flat. Infragistics paints
        ''' these elements as real gradients.
        ''' </summary>
        Friend MustOverride Function Colour() As Color

        Friend Shared Function MainColor(list As BrushElementCollection, fallback As Color) As Color
            Return If(list.Count = 0, fallback, list(0).Colour())
        End Function
    End Class

    Public Class SolidFillBrushElement
        Inherits BrushElement
        Public Property Color As Color

        Friend Overrides Function Colour() As Color
            Return Color
        End Function
    End Class

    Public Class SimpleGradientBrushElement
        Inherits BrushElement
        Public Property StartColor As Color
        Public Property EndColor As Color
        Public Property GradientStyle As Gradient

        Friend Overrides Function Colour() As Color
            Return Color.FromArgb((CInt(StartColor.R) + EndColor.R) \ 2, (CInt(StartColor.G) + EndColor.G) \ 2, (CInt(StartColor.B) + EndColor.B) \ 2)
        End Function
    End Class

    Public Class RadialGradientBrushElement
        Inherits BrushElement
        Public Property CenterColor As Color
        Public Property SurroundColor As Color
        Public Property CenterPoint As PointF
        Public Property FocusScales As PointF

        Friend Overrides Function Colour() As Color
            Return SurroundColor
        End Function
    End Class

    Public Class MultiStopRadialGradientBrushElement
        Inherits BrushElement
        Public Property CenterPoint As PointF
        Public Property FocusScales As PointF
        Public ReadOnly Property ColorStops As New ColorStopCollection
        Public Property RelativeBounds As Rectangle
        Public Property RelativeBoundsMeasure As Measure

        Friend Overrides Function Colour() As Color
            Return If(ColorStops.Count = 0, Color.Gainsboro, ColorStops(0).Color)
        End Function
    End Class

    Public Class BrushElementGroup
        Inherits BrushElement
        Public ReadOnly Property BrushElements As New BrushElementCollection

        Friend Overrides Function Colour() As Color
            Return MainColor(BrushElements, Color.Gainsboro)
        End Function
    End Class

    Public Class ColorStopCollection
        Inherits Collection(Of ColorStop)
    End Class

    Public Class ColorStop
        Public Property Color As Color
        Public Property [Stop] As Single
    End Class

    Public Class RadialGaugeScaleCollection
        Inherits Collection(Of RadialGaugeScale)
        Private ReadOnly _gauge As RadialGauge

        Friend Sub New(gauge As RadialGauge)
            _gauge = gauge
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As RadialGaugeScale)
            item.Gauge = _gauge
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class RadialGaugeScale
        Friend Gauge As RadialGauge

        Public Sub New()
            Markers = New RadialGaugeMarkerCollection(Me)
        End Sub

        Public ReadOnly Property Axes As New AxisCollection
        Public Property StartAngle As Single
        Public Property EndAngle As Single
        Public ReadOnly Property Labels As New RadialGaugeLabelsAppearance
        Public ReadOnly Property MajorTickmarks As New RadialGaugeTickmarkAppearance
        Public ReadOnly Property MinorTickmarks As New RadialGaugeTickmarkAppearance
        Public ReadOnly Property Markers As RadialGaugeMarkerCollection
        Public ReadOnly Property Ranges As New RadialGaugeRangeCollection

        Friend Sub Repaint()
            If Gauge IsNot Nothing AndAlso Gauge.Owner IsNot Nothing Then Gauge.Owner.Invalidate()
        End Sub

        Private Function EndValue() As Double
            ' This stub's NumericAxis has no start value, so every scale runs from 0 up to the
            ' first axis's EndValue, or up to 100 when that value is 0 or no axis is set. In
            ' Infragistics, a NumericAxis also takes a StartValue.
            Return If(Axes.Count = 0 OrElse Axes(0).EndValue = 0, 100, Axes(0).EndValue)
        End Function

        Private Function Angle(value As Object) As Double
            Dim v = If(value Is Nothing OrElse IsDBNull(value), 0, CDbl(value))
            Return (StartAngle + (EndAngle - StartAngle) * Math.Max(0, Math.Min(1, v / EndValue()))) * Math.PI / 180
        End Function

        Private Shared Function At(c As PointF, radius As Double, a As Double) As PointF
            Return New PointF(CSng(c.X + radius * Math.Cos(a)), CSng(c.Y + radius * Math.Sin(a)))
        End Function

        Friend Sub Draw(g As Graphics, c As PointF, r As Single)
            For Each range In Ranges
                Dim mid = r * (range.InnerExtentStart + range.OuterExtent) / 200, a0 = Angle(range.StartValue)
                Using pen As New Pen(BrushElement.MainColor(range.BrushElements, Color.Gray), CSng(r * Math.Max(1, range.OuterExtent - range.InnerExtentStart) / 100))
                    g.DrawArc(pen, CSng(c.X - mid), CSng(c.Y - mid), CSng(2 * mid), CSng(2 * mid), CSng(a0 * 180 / Math.PI), CSng((Angle(range.EndValue) - a0) * 180 / Math.PI))
                End Using
            Next
            For Each ticks In {MinorTickmarks, MajorTickmarks}
                If ticks.Frequency <= 0 Then Continue For
                Using pen As New Pen(BrushElement.MainColor(ticks.BrushElements, Color.Gray), CSng(Math.Max(1, ticks.EndWidth)))
                    For v = 0.0 To EndValue() + 0.001 Step ticks.Frequency
                        g.DrawLine(pen, At(c, r * ticks.StartExtent / 100, Angle(v)), At(c, r * ticks.EndExtent / 100, Angle(v)))
                    Next
                End Using
            Next
            If Labels.Frequency > 0 Then
                Using brush As New SolidBrush(BrushElement.MainColor(Labels.BrushElements, Color.Black)),
                      sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    For v = 0.0 To EndValue() + 0.001 Step Labels.Frequency
                        g.DrawString(v.ToString(), If(Labels.Font, SystemFonts.DefaultFont), brush, At(c, r * Labels.Extent / 100, Angle(v)), sf)
                    Next
                End Using
            End If
            For Each marker In Markers
                Dim needle = TryCast(marker, RadialGaugeNeedle)
                If needle Is Nothing Then Continue For
                ' This stub draws the needle as a single line with a triangular end cap and
                ' ignores StartWidth, EndWidth, MidExtent, WidthMeasure and AllowDrag.
                ' Infragistics shapes the needle from its widths and lets the user drag it when
                ' AllowDrag is true.
                Using pen As New Pen(BrushElement.MainColor(needle.BrushElements, Color.Black), CSng(Math.Max(2, r * needle.MidWidth / 100))),
                      hub As New SolidBrush(BrushElement.MainColor(needle.Anchor.BrushElements, Color.DimGray))
                    pen.EndCap = Drawing2D.LineCap.Triangle
                    g.DrawLine(pen, c, At(c, r * If(needle.EndExtent > 0, needle.EndExtent, 50) / 100, Angle(needle.Value)))
                    Dim hr = CSng(r * Math.Max(5, needle.Anchor.Radius) / 100)
                    g.FillEllipse(hub, c.X - hr, c.Y - hr, 2 * hr, 2 * hr)
                End Using
            Next
        End Sub
    End Class

    Public Class AxisCollection
        Inherits Collection(Of NumericAxis)
    End Class

    Public Class NumericAxis
        Public Property EndValue As Double
    End Class

    Public Class RadialGaugeLabelsAppearance
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public Property Extent As Double
        Public Property Font As Font
        Public Property Frequency As Double
        Public Property Orientation As RadialLabelOrientation
        Public Property SpanMaximum As Double
    End Class

    Public Class RadialGaugeTickmarkAppearance
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public ReadOnly Property StrokeElement As New StrokeElement
        Public Property StartExtent As Double
        Public Property EndExtent As Double
        Public Property StartWidth As Double
        Public Property EndWidth As Double
        Public Property Frequency As Double
    End Class

    Public Class RadialGaugeRangeCollection
        Inherits Collection(Of RadialGaugeRange)
    End Class

    Public Class RadialGaugeRange
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public Property StartValue As Object
        Public Property EndValue As Object
        Public Property InnerExtentStart As Double
        Public Property InnerExtentEnd As Double
        Public Property OuterExtent As Double
    End Class

    Public Class RadialGaugeMarkerCollection
        Inherits Collection(Of RadialGaugeMarker)
        Private ReadOnly _scale As RadialGaugeScale

        Friend Sub New(scale As RadialGaugeScale)
            _scale = scale
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As RadialGaugeMarker)
            item.Scale = _scale
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class RadialGaugeMarker
        Friend Scale As RadialGaugeScale
        Private _value As Object

        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                If Scale IsNot Nothing Then Scale.Repaint()
            End Set
        End Property
    End Class

    Public Class RadialGaugeNeedle
        Inherits RadialGaugeMarker
        Public Property AllowDrag As Boolean
        Public ReadOnly Property Anchor As New RadialGaugeNeedleAnchor
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public ReadOnly Property StrokeElement As New StrokeElement
        Public Property StartWidth As Double
        Public Property MidWidth As Double
        Public Property EndWidth As Double
        Public Property MidExtent As Double
        Public Property EndExtent As Double
        Public Property Precision As Double
        Public Property WidthMeasure As Measure
    End Class

    Public Class RadialGaugeNeedleAnchor
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public ReadOnly Property StrokeElement As New StrokeElement
        Public Property Radius As Double
        Public Property RadiusMeasure As Measure
    End Class

    Public Enum Measure
        Pixels
        Percent
    End Enum

    Public Enum RadialLabelOrientation
        Horizontal
        Internal
    End Enum

    Public Enum Gradient
        None
        RadialOut
        DiagonalForward
    End Enum

End Namespace
