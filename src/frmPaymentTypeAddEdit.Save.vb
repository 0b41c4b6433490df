Imports Infragistics.Win.UltraWinGrid
Imports System.Globalization

Partial Public Class frmPaymentTypeAddEdit
    Inherits System.Windows.Forms.Form

    Private Sub SaveData()
        Dim strSQL As String
        Dim dblOthers As Double
        Try
            For Each ctlHours As System.Windows.Forms.Control In New System.Windows.Forms.Control() { _
                    txtNormal, txtHalf, txtTwo, txtTwoHalf, txtDefaultBreak, txtBreakApply, _
                    txtSatNormal, txtSatOneHalf, txtSatTwo, txtSatTwoHalf, txtSatDefaultBreak, txtSatBreakApply, _
                    txtSunNormal, txtSunOneHalf, txtSunTwo, txtSunTwoHalf, txtSunDefaultBreak, txtSunBreakApply, _
                    txtPublicNormal, txtPublicOneHalf, txtPublicTwo, txtPublicTwoHalf, txtPublicDefaultBreak, txtPublicBreakApply, _
                    txtFriNormal, txtFriOneHalf, txtFriTwo, txtFriTwoHalf, txtFriDefaultBreak, txtFriBreakApply, _
                    txtPaidBreak, txtFriPaidBreak, txtSatPaidBreak, txtSunPaidBreak, txtPubPaidBreak, _
                    txtFixHours, txtFriFixHours, txtSatFixHours, txtSunFixHours, txtPubFixHours}
                Dim dblCheck As Double
                If Not Double.TryParse(ctlHours.Text, NumberStyles.Float, CultureInfo.InvariantCulture, dblCheck) Then
                    Throw New FormatException("'" & ctlHours.Text & "' is not a valid number.")
                End If
            Next
            dblOthers = 24 - CDbl(txtNormal.Text)

            If lngID > 0 Then

                strSQL = "UPDATE tPaymentType SET " & _
                        "PaymentTypeDescription = '" & Replace(txtDescription.Text, "'", "''") & "', " & _
                        "PaymentTypeMYOBPayroll = '" & Replace(txtMYOB.Text, "'", "''") & "', " & _
                        "PaymentTypeOthers = " & dblOthers & ", " & _
                        "PaymentTypeNormalHours = " & txtNormal.Text & ", " & _
                        "PaymentTypeOneHalf = " & txtHalf.Text & ", " & _
                        "PaymentTypeTwo = " & txtTwo.Text & ", " & _
                        "PaymentTypeTwoHalf = " & txtTwoHalf.Text & ", " & _
                        "PaymentTypeDefaultBreak = " & txtDefaultBreak.Text & ", " & _
                        "PaymentTypeBreakApply = " & txtBreakApply.Text & ", " & _
                        "PaymentTypeIsCompulsory = " & Math.Abs(CInt(chkCompulsory.Checked)) & ", " & _
                        "PaymentTypeSatNormal = " & txtSatNormal.Text & ", " & _
                        "PaymentTypeSatOneHalf = " & txtSatOneHalf.Text & ", " & _
                        "PaymentTypeSatTwo = " & txtSatTwo.Text & ", " & _
                        "PaymentTypeSatTwoHalf = " & txtSatTwoHalf.Text & ", " & _
                        "PaymentTypeSatDefaultBreak = " & txtSatDefaultBreak.Text & ", " & _
                        "PaymentTypeSatBreakApply = " & txtSatBreakApply.Text & ", " & _
                        "PaymentTypeSatIsCompulsory = " & Math.Abs(CInt(chkSatCompulsory.Checked)) & ", " & _
                        "PaymentTypeSunNormal = " & txtSunNormal.Text & ", " & _
                        "PaymentTypeSunOneHalf = " & txtSunOneHalf.Text & ", " & _
                        "PaymentTypeSunTwo = " & txtSunTwo.Text & ", " & _
                        "PaymentTypeSunTwoHalf = " & txtSunTwoHalf.Text & ", " & _
                        "PaymentTypeSunDefaultBreak = " & txtSunDefaultBreak.Text & ", " & _
                        "PaymentTypeSunBreakApply = " & txtSunBreakApply.Text & ", " & _
                        "PaymentTypeSunIsCompulsory = " & Math.Abs(CInt(chkSunCompulsory.Checked)) & ", " & _
                        "PaymentTypePubNormal = " & txtPublicNormal.Text & ", " & _
                        "PaymentTypePubOneHalf = " & txtPublicOneHalf.Text & ", " & _
                        "PaymentTypePubTwo = " & txtPublicTwo.Text & ", " & _
                        "PaymentTypePubTwoHalf = " & txtPublicTwoHalf.Text & ", " & _
                        "PaymentTypePubDefaultBreak = " & txtPublicDefaultBreak.Text & ", " & _
                        "PaymentTypePubBreakApply = " & txtPublicBreakApply.Text & ", " & _
                        "PaymentTypePubIsCompulsory = " & Math.Abs(CInt(chkPublicCompulsory.Checked)) & ", " & _
                        "PaymentTypeFriNormal = " & txtFriNormal.Text & ", " & _
                        "PaymentTypeFriOneHalf = " & txtFriOneHalf.Text & ", " & _
                        "PaymentTypeFriTwo = " & txtFriTwo.Text & ", " & _
                        "PaymentTypeFriTwoHalf = " & txtFriTwoHalf.Text & ", " & _
                        "PaymentTypeFriDefaultBreak = " & txtFriDefaultBreak.Text & ", " & _
                        "PaymentTypeFriBreakApply = " & txtFriBreakApply.Text & ", " & _
                        "PaymentTypeFriIsCompulsory = " & Math.Abs(CInt(chkFriCompulsory.Checked)) & ", " & _
                        "PaymentTypePaidBreak = " & txtPaidBreak.Text & ", " & _
                        "PaymentTypeFriPaidBreak = " & txtFriPaidBreak.Text & ", " & _
                        "PaymentTypeSatPaidBreak = " & txtSatPaidBreak.Text & ", " & _
                        "PaymentTypeSunPaidBreak = " & txtSunPaidBreak.Text & ", " & _
                        "PaymentTypePubPaidBreak = " & txtPubPaidBreak.Text & ", " & _
                        "PaymentTypeFixTime = " & txtFixHours.Text & ", " & _
                        "PaymentTypeFriFixTime = " & txtFriFixHours.Text & ", " & _
                        "PaymentTypeSatFixTime = " & txtSatFixHours.Text & ", " & _
                        "PaymentTypeSunFixTime = " & txtSunFixHours.Text & ", " & _
                        "PaymentTypePubFixTime = " & txtPubFixHours.Text & " " & _
                        "WHERE(PaymentTypeID = " & lngID & ")"

            Else

                strSQL = "INSERT INTO tPaymentType " & _
                        "(PaymentTypeDescription, " & _
                        "PaymentTypeMYOBPayroll, " & _
                        "PaymentTypeOthers, " & _
                        "PaymentTypeNormalHours, " & _
                        "PaymentTypeOneHalf, " & _
                        "PaymentTypeTwo, " & _
                        "PaymentTypeTwoHalf, " & _
                        "PaymentTypeDefaultBreak, " & _
                        "PaymentTypeBreakApply, " & _
                        "PaymentTypeIsCompulsory, " & _
                        " PaymentTypeSatNormal, " & _
                        "PaymentTypeSatOneHalf, " & _
                        "PaymentTypeSatTwo, " & _
                        "PaymentTypeSatTwoHalf, " & _
                        "PaymentTypeSatDefaultBreak, " & _
                        "PaymentTypeSatBreakApply, " & _
                        "PaymentTypeSatIsCompulsory, " & _
                        "PaymentTypeSunNormal, " & _
                        "PaymentTypeSunOneHalf, " & _
                        "PaymentTypeSunTwo, " & _
                        "PaymentTypeSunTwoHalf, " & _
                        "PaymentTypeSunDefaultBreak, " & _
                        "PaymentTypeSunBreakApply, " & _
                        "PaymentTypeSunIsCompulsory, " & _
                        "PaymentTypePubNormal, " & _
                        "PaymentTypePubOneHalf, " & _
                        "PaymentTypePubTwo, " & _
                        "PaymentTypePubTwoHalf, " & _
                        "PaymentTypePubDefaultBreak, " & _
                        "PaymentTypePubBreakApply, " & _
                        "PaymentTypePubIsCompulsory, " & _
                        "PaymentTypeFriNormal, " & _
                        "PaymentTypeFriOneHalf, " & _
                        "PaymentTypeFriTwo, " & _
                        "PaymentTypeFriTwoHalf, " & _
                        "PaymentTypeFriDefaultBreak, " & _
                        "PaymentTypeFriBreakApply, " & _
                        "PaymentTypeFriIsCompulsory, " & _
                        "PaymentTypePaidBreak, " & _
                        "PaymentTypeFriPaidBreak, " & _
                        "PaymentTypeSatPaidBreak, " & _
                        "PaymentTypeSunPaidBreak, " & _
                        "PaymentTypePubPaidBreak, " & _
                        "PaymentTypeFixTime, " & _
                        "PaymentTypeFriFixTime, " & _
                        "PaymentTypeSatFixTime, " & _
                        "PaymentTypeSunFixTime, " & _
                        "PaymentTypePubFixTime" & _
                        ") VALUES ('" & Replace(txtDescription.Text, "'", "''") & "', " & _
                         "'" & Replace(txtMYOB.Text, "'", "''") & "', " & _
                         dblOthers & ",  " & _
                         txtNormal.Text & ", " & _
                         txtHalf.Text & ", " & _
                         txtTwo.Text & ", " & _
                         txtTwoHalf.Text & ", " & _
                         txtDefaultBreak.Text & ", " & _
                         txtBreakApply.Text & ", " & _
                         Math.Abs(CInt(chkCompulsory.Checked)) & ", " & _
                         txtSatNormal.Text & ", " & _
                         txtSatOneHalf.Text & ", " & _
                         txtSatTwo.Text & ", " & _
                         txtSatTwoHalf.Text & ", " & _
                         txtSatDefaultBreak.Text & ", " & _
                         txtSatBreakApply.Text & ", " & _
                         Math.Abs(CInt(chkSatCompulsory.Checked)) & ", " & _
                         txtSunNormal.Text & ", " & _
                         txtSunOneHalf.Text & ", " & _
                         txtSunTwo.Text & ", " & _
                         txtSunTwoHalf.Text & ", " & _
                         txtSunDefaultBreak.Text & ", " & _
                         txtSunBreakApply.Text & ", " & _
                         Math.Abs(CInt(chkSunCompulsory.Checked)) & ", " & _
                         txtPublicNormal.Text & ", " & _
                         txtPublicOneHalf.Text & ", " & _
                         txtPublicTwo.Text & ", " & _
                         txtPublicTwoHalf.Text & ", " & _
                         txtPublicDefaultBreak.Text & ", " & _
                         txtPublicBreakApply.Text & ", " & _
                         Math.Abs(CInt(chkPublicCompulsory.Checked)) & ", " & _
                         txtFriNormal.Text & ", " & _
                         txtFriOneHalf.Text & ", " & _
                         txtFriTwo.Text & ", " & _
                         txtFriTwoHalf.Text & ", " & _
                         txtFriDefaultBreak.Text & ", " & _
                         txtFriBreakApply.Text & ", " & _
                         Math.Abs(CInt(chkFriCompulsory.Checked)) & ", " & _
                         txtPaidBreak.Text & ", " & _
                         txtFriPaidBreak.Text & ", " & _
                         txtSatPaidBreak.Text & ", " & _
                         txtSunPaidBreak.Text & ", " & _
                         txtPubPaidBreak.Text & ", " & _
                         txtFixHours.Text & ", " & _
                         txtFriFixHours.Text & ", " & _
                         txtSatFixHours.Text & ", " & _
                         txtSunFixHours.Text & ", " & _
                         txtPubFixHours.Text & ")"

            End If

            If nonquerySQL(strSQL) = 1 Then
                Close()
            End If

        Catch ex As Exception

            MessageBox.Show("frmPaymentTypeAddEdit (SaveContact) - " & ex.Message)

        End Try

    End Sub

End Class
