' Form class holding three Infragistics check-box editors, a private Long and a per-form database
' helper, with the constructor running InitializeComponent.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmContactAddEdit
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on an explicit Dispose call and only when one exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is released even if disposing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkTues As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkMon As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkShowTimeSheet As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' Holds zero until assigned.
    ''' </summary>
    Private lngID As Long

    ''' <summary>
    ''' Created with each form instance, so no two forms share it.
    ''' </summary>
    Dim clsdb As New clsApplicationDatabaseFunctions

End Class
