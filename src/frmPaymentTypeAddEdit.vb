' Designer-managed part of a Windows Forms form that declares pairs of Infragistics text editors
' and labels for paid-break and fixed-hours values, one pair each for a default, Saturday, Sunday,
' Friday and "Pub" entry. It also holds a Long identifier and cleans up the form's component
' container on disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPaymentTypeAddEdit
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each editor sits beside its UltraLabel, and WithEvents lets handlers attach to it through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents txtDefaultBreak As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel30 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFriPaidBreak As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel34 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPubPaidBreak As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel37 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSunPaidBreak As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel36 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSatPaidBreak As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel35 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPaidBreak As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel33 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The fixed-hours editors mirror the paid-break editors above, with the same day set.
    ''' </summary>
    Friend WithEvents txtFriFixHours As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel39 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPubFixHours As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel42 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSunFixHours As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel41 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSatFixHours As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel40 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFixHours As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel38 As Infragistics.Win.Misc.UltraLabel

    ''' <summary>
    ''' A Long field starts at 0 until something assigns it.
    ''' </summary>
    Private lngID As Long

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are disposed only on an explicit Dispose call, not from a finalizer, and
            ' only when the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
