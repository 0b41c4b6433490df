''' <summary>
''' A touch-size question: the first button answers OK, the second Cancel, and a button with a blank
''' text is not shown.
''' </summary>
Public Class frmDialog

    Public Sub New(ByVal strMessage As String, ByVal strButton1 As String, ByVal strButton2 As String)
        Me.New("", strMessage, strButton1, strButton2, False)
    End Sub

    ''' <summary>
    ''' blnTopMost keeps the question above the kiosk's scanner screens.
    ''' </summary>
    Public Sub New(ByVal strTitle As String, ByVal strMessage As String, ByVal strButton1 As String, ByVal strButton2 As String, ByVal blnTopMost As Boolean)
        InitializeComponent()
        Me.Text = strTitle
        Me.TopMost = blnTopMost
        lblMessage.Text = strMessage
        btnButton1.Text = strButton1
        btnButton1.Visible = Not String.IsNullOrEmpty(strButton1)
        btnButton2.Text = strButton2
        btnButton2.Visible = Not String.IsNullOrEmpty(strButton2)
    End Sub

End Class
