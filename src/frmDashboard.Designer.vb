<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDashboard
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
        Dim RadialGauge1 As Infragistics.UltraGauge.Resources.RadialGauge = New Infragistics.UltraGauge.Resources.RadialGauge
        Dim BrushElementGroup1 As Infragistics.UltraGauge.Resources.BrushElementGroup = New Infragistics.UltraGauge.Resources.BrushElementGroup
        Dim MultiStopRadialGradientBrushElement1 As Infragistics.UltraGauge.Resources.MultiStopRadialGradientBrushElement = New Infragistics.UltraGauge.Resources.MultiStopRadialGradientBrushElement
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDashboard))
        Dim ColorStop1 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim ColorStop2 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim ColorStop3 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim MultiStopRadialGradientBrushElement2 As Infragistics.UltraGauge.Resources.MultiStopRadialGradientBrushElement = New Infragistics.UltraGauge.Resources.MultiStopRadialGradientBrushElement
        Dim ColorStop4 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim ColorStop5 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim ColorStop6 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim ColorStop7 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim ColorStop8 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim SolidFillBrushElement1 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement
        Dim BrushElementGroup2 As Infragistics.UltraGauge.Resources.BrushElementGroup = New Infragistics.UltraGauge.Resources.BrushElementGroup
        Dim MultiStopRadialGradientBrushElement3 As Infragistics.UltraGauge.Resources.MultiStopRadialGradientBrushElement = New Infragistics.UltraGauge.Resources.MultiStopRadialGradientBrushElement
        Dim ColorStop9 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim ColorStop10 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim ColorStop11 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim ColorStop12 As Infragistics.UltraGauge.Resources.ColorStop = New Infragistics.UltraGauge.Resources.ColorStop
        Dim RadialGaugeScale1 As Infragistics.UltraGauge.Resources.RadialGaugeScale = New Infragistics.UltraGauge.Resources.RadialGaugeScale
        Dim NumericAxis1 As Infragistics.UltraGauge.Resources.NumericAxis = New Infragistics.UltraGauge.Resources.NumericAxis
        Dim SolidFillBrushElement2 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement
        Dim SolidFillBrushElement3 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement
        Dim RadialGaugeNeedle1 As Infragistics.UltraGauge.Resources.RadialGaugeNeedle = New Infragistics.UltraGauge.Resources.RadialGaugeNeedle
        Dim SimpleGradientBrushElement1 As Infragistics.UltraGauge.Resources.SimpleGradientBrushElement = New Infragistics.UltraGauge.Resources.SimpleGradientBrushElement
        Dim RadialGradientBrushElement1 As Infragistics.UltraGauge.Resources.RadialGradientBrushElement = New Infragistics.UltraGauge.Resources.RadialGradientBrushElement
        Dim SimpleGradientBrushElement2 As Infragistics.UltraGauge.Resources.SimpleGradientBrushElement = New Infragistics.UltraGauge.Resources.SimpleGradientBrushElement
        Dim SolidFillBrushElement4 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement
        Dim SolidFillBrushElement5 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement
        Dim RadialGaugeRange1 As Infragistics.UltraGauge.Resources.RadialGaugeRange = New Infragistics.UltraGauge.Resources.RadialGaugeRange
        Dim SolidFillBrushElement6 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement
        Dim RadialGaugeRange2 As Infragistics.UltraGauge.Resources.RadialGaugeRange = New Infragistics.UltraGauge.Resources.RadialGaugeRange
        Dim SolidFillBrushElement7 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement
        Dim RadialGaugeRange3 As Infragistics.UltraGauge.Resources.RadialGaugeRange = New Infragistics.UltraGauge.Resources.RadialGaugeRange
        Dim SolidFillBrushElement8 As Infragistics.UltraGauge.Resources.SolidFillBrushElement = New Infragistics.UltraGauge.Resources.SolidFillBrushElement
        Me.Gauge1 = New Infragistics.Win.UltraWinGauge.UltraGauge
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Gauge1
        '
        Me.Gauge1.BackColor = System.Drawing.Color.Transparent
        Me.Gauge1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        MultiStopRadialGradientBrushElement1.CenterPoint = CType(resources.GetObject("MultiStopRadialGradientBrushElement7.CenterPoint"), System.Drawing.PointF)
        ColorStop1.Color = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        ColorStop2.Color = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(195, Byte), Integer))
        ColorStop2.Stop = 0.3413793!
        ColorStop3.Color = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(195, Byte), Integer))
        ColorStop3.Stop = 1.0!
        MultiStopRadialGradientBrushElement1.ColorStops.Add(ColorStop1)
        MultiStopRadialGradientBrushElement1.ColorStops.Add(ColorStop2)
        MultiStopRadialGradientBrushElement1.ColorStops.Add(ColorStop3)
        MultiStopRadialGradientBrushElement1.FocusScales = CType(resources.GetObject("MultiStopRadialGradientBrushElement7.FocusScales"), System.Drawing.PointF)
        MultiStopRadialGradientBrushElement2.CenterPoint = CType(resources.GetObject("MultiStopRadialGradientBrushElement8.CenterPoint"), System.Drawing.PointF)
        ColorStop4.Color = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        ColorStop5.Color = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        ColorStop5.Stop = 0.03989592!
        ColorStop6.Color = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        ColorStop6.Stop = 0.05030356!
        ColorStop7.Color = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        ColorStop7.Stop = 0.1006071!
        ColorStop8.Color = System.Drawing.Color.White
        ColorStop8.Stop = 1.0!
        MultiStopRadialGradientBrushElement2.ColorStops.Add(ColorStop4)
        MultiStopRadialGradientBrushElement2.ColorStops.Add(ColorStop5)
        MultiStopRadialGradientBrushElement2.ColorStops.Add(ColorStop6)
        MultiStopRadialGradientBrushElement2.ColorStops.Add(ColorStop7)
        MultiStopRadialGradientBrushElement2.ColorStops.Add(ColorStop8)
        MultiStopRadialGradientBrushElement2.FocusScales = CType(resources.GetObject("MultiStopRadialGradientBrushElement8.FocusScales"), System.Drawing.PointF)
        MultiStopRadialGradientBrushElement2.RelativeBounds = New System.Drawing.Rectangle(4, 4, 93, 93)
        MultiStopRadialGradientBrushElement2.RelativeBoundsMeasure = Infragistics.UltraGauge.Resources.Measure.Percent
        BrushElementGroup1.BrushElements.Add(MultiStopRadialGradientBrushElement1)
        BrushElementGroup1.BrushElements.Add(MultiStopRadialGradientBrushElement2)
        RadialGauge1.Dial.BrushElements.Add(BrushElementGroup1)
        SolidFillBrushElement1.Color = System.Drawing.Color.Silver
        RadialGauge1.Dial.StrokeElement.BrushElements.Add(SolidFillBrushElement1)
        MultiStopRadialGradientBrushElement3.CenterPoint = CType(resources.GetObject("MultiStopRadialGradientBrushElement9.CenterPoint"), System.Drawing.PointF)
        ColorStop9.Color = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ColorStop10.Color = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ColorStop10.Stop = 0.3310345!
        ColorStop11.Color = System.Drawing.Color.Transparent
        ColorStop11.Stop = 0.3359606!
        ColorStop12.Color = System.Drawing.Color.Transparent
        ColorStop12.Stop = 1.0!
        MultiStopRadialGradientBrushElement3.ColorStops.Add(ColorStop9)
        MultiStopRadialGradientBrushElement3.ColorStops.Add(ColorStop10)
        MultiStopRadialGradientBrushElement3.ColorStops.Add(ColorStop11)
        MultiStopRadialGradientBrushElement3.ColorStops.Add(ColorStop12)
        MultiStopRadialGradientBrushElement3.FocusScales = CType(resources.GetObject("MultiStopRadialGradientBrushElement9.FocusScales"), System.Drawing.PointF)
        BrushElementGroup2.BrushElements.Add(MultiStopRadialGradientBrushElement3)
        RadialGauge1.OverDial.BrushElements.Add(BrushElementGroup2)
        NumericAxis1.EndValue = 100
        RadialGaugeScale1.Axes.Add(NumericAxis1)
        RadialGaugeScale1.EndAngle = 405
        SolidFillBrushElement2.Color = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        RadialGaugeScale1.Labels.BrushElements.Add(SolidFillBrushElement2)
        RadialGaugeScale1.Labels.Extent = 75
        RadialGaugeScale1.Labels.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        RadialGaugeScale1.Labels.Frequency = 20.0!
        RadialGaugeScale1.Labels.Orientation = Infragistics.UltraGauge.Resources.RadialLabelOrientation.Internal
        RadialGaugeScale1.Labels.SpanMaximum = 18.0!
        SolidFillBrushElement3.Color = System.Drawing.Color.Gray
        RadialGaugeScale1.MajorTickmarks.BrushElements.Add(SolidFillBrushElement3)
        RadialGaugeScale1.MajorTickmarks.EndExtent = 60
        RadialGaugeScale1.MajorTickmarks.EndWidth = 3
        RadialGaugeScale1.MajorTickmarks.Frequency = 10.0!
        RadialGaugeScale1.MajorTickmarks.StartExtent = 50
        RadialGaugeScale1.MajorTickmarks.StartWidth = 3
        RadialGaugeNeedle1.AllowDrag = True
        SimpleGradientBrushElement1.EndColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        SimpleGradientBrushElement1.GradientStyle = Infragistics.UltraGauge.Resources.Gradient.DiagonalForward
        SimpleGradientBrushElement1.StartColor = System.Drawing.Color.Gainsboro
        RadialGaugeNeedle1.Anchor.BrushElements.Add(SimpleGradientBrushElement1)
        RadialGaugeNeedle1.Anchor.Radius = 15
        RadialGaugeNeedle1.Anchor.RadiusMeasure = Infragistics.UltraGauge.Resources.Measure.Percent
        RadialGradientBrushElement1.CenterColor = System.Drawing.Color.WhiteSmoke
        RadialGradientBrushElement1.CenterPoint = CType(resources.GetObject("RadialGradientBrushElement3.CenterPoint"), System.Drawing.PointF)
        RadialGradientBrushElement1.FocusScales = CType(resources.GetObject("RadialGradientBrushElement3.FocusScales"), System.Drawing.PointF)
        RadialGradientBrushElement1.SurroundColor = System.Drawing.Color.Gray
        RadialGaugeNeedle1.Anchor.StrokeElement.BrushElements.Add(RadialGradientBrushElement1)
        RadialGaugeNeedle1.Anchor.StrokeElement.Thickness = 2.0!
        SimpleGradientBrushElement2.EndColor = System.Drawing.Color.Black
        SimpleGradientBrushElement2.GradientStyle = Infragistics.UltraGauge.Resources.Gradient.RadialOut
        SimpleGradientBrushElement2.StartColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        RadialGaugeNeedle1.BrushElements.Add(SimpleGradientBrushElement2)
        RadialGaugeNeedle1.EndExtent = 50
        RadialGaugeNeedle1.EndWidth = 1.0!
        RadialGaugeNeedle1.MidExtent = 45.0!
        RadialGaugeNeedle1.MidWidth = 5.0!
        RadialGaugeNeedle1.Precision = 1.0R
        RadialGaugeNeedle1.StartWidth = 5
        RadialGaugeNeedle1.StrokeElement.Thickness = 0.0!
        RadialGaugeNeedle1.Value = 0.0R
        RadialGaugeNeedle1.WidthMeasure = Infragistics.UltraGauge.Resources.Measure.Percent
        RadialGaugeScale1.Markers.Add(RadialGaugeNeedle1)
        SolidFillBrushElement4.Color = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        RadialGaugeScale1.MinorTickmarks.BrushElements.Add(SolidFillBrushElement4)
        RadialGaugeScale1.MinorTickmarks.EndExtent = 52
        RadialGaugeScale1.MinorTickmarks.EndWidth = 1
        RadialGaugeScale1.MinorTickmarks.Frequency = 5.0!
        RadialGaugeScale1.MinorTickmarks.StartExtent = 58
        SolidFillBrushElement5.Color = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(135, Byte), Integer))
        RadialGaugeScale1.MinorTickmarks.StrokeElement.BrushElements.Add(SolidFillBrushElement5)
        SolidFillBrushElement6.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(67, Byte), Integer))
        RadialGaugeRange1.BrushElements.Add(SolidFillBrushElement6)
        RadialGaugeRange1.EndValue = 85.0R
        RadialGaugeRange1.InnerExtentEnd = 50
        RadialGaugeRange1.InnerExtentStart = 50
        RadialGaugeRange1.OuterExtent = 60
        RadialGaugeRange1.StartValue = 70.0R
        SolidFillBrushElement7.Color = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(141, Byte), Integer), CType(CType(0, Byte), Integer))
        RadialGaugeRange2.BrushElements.Add(SolidFillBrushElement7)
        RadialGaugeRange2.EndValue = 70.0R
        RadialGaugeRange2.InnerExtentEnd = 50
        RadialGaugeRange2.InnerExtentStart = 50
        RadialGaugeRange2.OuterExtent = 60
        RadialGaugeRange2.StartValue = 0.0R
        SolidFillBrushElement8.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(22, Byte), Integer), CType(CType(22, Byte), Integer))
        RadialGaugeRange3.BrushElements.Add(SolidFillBrushElement8)
        RadialGaugeRange3.EndValue = 100.0R
        RadialGaugeRange3.InnerExtentEnd = 50
        RadialGaugeRange3.InnerExtentStart = 50
        RadialGaugeRange3.OuterExtent = 60
        RadialGaugeRange3.StartValue = 85.0R
        RadialGaugeScale1.Ranges.Add(RadialGaugeRange1)
        RadialGaugeScale1.Ranges.Add(RadialGaugeRange2)
        RadialGaugeScale1.Ranges.Add(RadialGaugeRange3)
        RadialGaugeScale1.StartAngle = 135.0!
        RadialGauge1.Scales.Add(RadialGaugeScale1)
        Me.Gauge1.Gauges.Add(RadialGauge1)
        Me.Gauge1.Location = New System.Drawing.Point(12, 12)
        Me.Gauge1.Name = "Gauge1"
        Me.Gauge1.Size = New System.Drawing.Size(154, 145)
        Me.Gauge1.TabIndex = 8
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(41, 163)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmDashboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(179, 840)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Gauge1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDashboard"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Dash Board"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Gauge1 As Infragistics.Win.UltraWinGauge.UltraGauge
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
