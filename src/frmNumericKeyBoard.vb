''' <summary>
''' Touch keypad: Enter hands the digits typed back through gKeyBoardResult; Clear (or Esc) clears
''' them and closes, leaving gKeyBoardResult as the caller set it.
''' </summary>
Public Class frmNumericKeyBoard

    ''' <summary>
    ''' The prompt is the keypad's caption.
    ''' </summary>
    Public Sub New(ByVal strPrompt As String)

        InitializeComponent()

        Me.Text = strPrompt

    End Sub

    Private Sub btnDigit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click, btn1.Click, btn2.Click, btn3.Click, btn4.Click, btn5.Click, btn6.Click, btn7.Click, btn8.Click, btn9.Click
        txtData.Text = txtData.Text & CType(sender, Button).Text
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtData.Text = ""
    End Sub

    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        gKeyBoardResult = txtData.Text
        Me.Close()
    End Sub

End Class
