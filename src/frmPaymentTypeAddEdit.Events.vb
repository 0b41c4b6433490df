Partial Public Class frmPaymentTypeAddEdit
    Inherits System.Windows.Forms.Form

    Private clsdb As New clsApplicationDatabaseFunctions


    ''' <summary>
    ''' Builds the form with only the designer layout; the record to edit is chosen later, in the
    ''' Load handler, from gPaymentTypeID.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Does the same as the parameterless constructor: frm is not read or stored, so the form shown
    ''' depends only on gPaymentTypeID at load time.
    ''' </summary>
    Public Sub New(ByVal frm As Form)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Fills the form with the payment type lngID, read with every column SaveData writes.
    ''' </summary>
    Private Sub PopulateForm()
        ' The DataSet is filled inside the Using block and read after it, so the rows stay
        ' available once the connection is disposed; the adapter opens and closes the connection
        ' itself during Fill.
        Dim ds As New DataSet
        Using cn As New SqlClient.SqlConnection(gConnectionString)
            Dim cmd As New SqlClient.SqlCommand("SELECT * FROM tPaymentType WHERE (PaymentTypeID = @PaymentTypeID)", cn)
            ' lngID is sent as a Decimal parameter rather than concatenated into the SQL text, so
            ' the ID's value can't change the shape of the query.
            cmd.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = lngID
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(ds, "tPaymentType")
        End Using
        ' When no row matches, for example because the record was deleted after it was chosen,
        ' lngID drops to 0. The Load handler then titles the form as Add, so a stale ID of 5 gives
        ' "Payment Type - Add" and a blank form.
        If ds.Tables(0).Rows.Count = 0 Then
            lngID = 0
            Exit Sub
        End If
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        ' ToString on a DBNull column gives an empty string, so a null column shows as a blank
        ' box. CheckData later turns that blank into 0 for every hours, break and fixed-time
        ' field, but not for the description or txtMYOB.
        txtDescription.Text = dr("PaymentTypeDescription").ToString
        txtMYOB.Text = dr("PaymentTypeMYOBPayroll").ToString
        txtNormal.Text = dr("PaymentTypeNormalHours").ToString
        txtHalf.Text = dr("PaymentTypeOneHalf").ToString
        txtTwo.Text = dr("PaymentTypeTwo").ToString
        txtTwoHalf.Text = dr("PaymentTypeTwoHalf").ToString
        txtDefaultBreak.Text = dr("PaymentTypeDefaultBreak").ToString
        txtBreakApply.Text = dr("PaymentTypeBreakApply").ToString
        txtSatNormal.Text = dr("PaymentTypeSatNormal").ToString
        txtSatOneHalf.Text = dr("PaymentTypeSatOneHalf").ToString
        txtSatTwo.Text = dr("PaymentTypeSatTwo").ToString
        txtSatTwoHalf.Text = dr("PaymentTypeSatTwoHalf").ToString
        txtSatDefaultBreak.Text = dr("PaymentTypeSatDefaultBreak").ToString
        txtSatBreakApply.Text = dr("PaymentTypeSatBreakApply").ToString
        txtSunNormal.Text = dr("PaymentTypeSunNormal").ToString
        txtSunOneHalf.Text = dr("PaymentTypeSunOneHalf").ToString
        txtSunTwo.Text = dr("PaymentTypeSunTwo").ToString
        txtSunTwoHalf.Text = dr("PaymentTypeSunTwoHalf").ToString
        txtSunDefaultBreak.Text = dr("PaymentTypeSunDefaultBreak").ToString
        txtSunBreakApply.Text = dr("PaymentTypeSunBreakApply").ToString
        txtPublicNormal.Text = dr("PaymentTypePubNormal").ToString
        txtPublicOneHalf.Text = dr("PaymentTypePubOneHalf").ToString
        txtPublicTwo.Text = dr("PaymentTypePubTwo").ToString
        txtPublicTwoHalf.Text = dr("PaymentTypePubTwoHalf").ToString
        txtPublicDefaultBreak.Text = dr("PaymentTypePubDefaultBreak").ToString
        txtPublicBreakApply.Text = dr("PaymentTypePubBreakApply").ToString
        txtFriNormal.Text = dr("PaymentTypeFriNormal").ToString
        txtFriOneHalf.Text = dr("PaymentTypeFriOneHalf").ToString
        txtFriTwo.Text = dr("PaymentTypeFriTwo").ToString
        txtFriTwoHalf.Text = dr("PaymentTypeFriTwoHalf").ToString
        txtFriDefaultBreak.Text = dr("PaymentTypeFriDefaultBreak").ToString
        txtFriBreakApply.Text = dr("PaymentTypeFriBreakApply").ToString
        txtPaidBreak.Text = dr("PaymentTypePaidBreak").ToString
        txtFriPaidBreak.Text = dr("PaymentTypeFriPaidBreak").ToString
        txtSatPaidBreak.Text = dr("PaymentTypeSatPaidBreak").ToString
        txtSunPaidBreak.Text = dr("PaymentTypeSunPaidBreak").ToString
        txtPubPaidBreak.Text = dr("PaymentTypePubPaidBreak").ToString
        txtFixHours.Text = dr("PaymentTypeFixTime").ToString
        txtFriFixHours.Text = dr("PaymentTypeFriFixTime").ToString
        txtSatFixHours.Text = dr("PaymentTypeSatFixTime").ToString
        txtSunFixHours.Text = dr("PaymentTypeSunFixTime").ToString
        txtPubFixHours.Text = dr("PaymentTypePubFixTime").ToString
        ' The DBNull test has to come first, because CBool on DBNull throws an
        ' InvalidCastException. AndAlso short-circuits, so a null flag leaves the box unchecked
        ' and CBool is never reached.
        chkCompulsory.Checked = Not dr("PaymentTypeIsCompulsory") Is DBNull.Value AndAlso CBool(dr("PaymentTypeIsCompulsory"))
        chkSatCompulsory.Checked = Not dr("PaymentTypeSatIsCompulsory") Is DBNull.Value AndAlso CBool(dr("PaymentTypeSatIsCompulsory"))
        chkSunCompulsory.Checked = Not dr("PaymentTypeSunIsCompulsory") Is DBNull.Value AndAlso CBool(dr("PaymentTypeSunIsCompulsory"))
        chkPublicCompulsory.Checked = Not dr("PaymentTypePubIsCompulsory") Is DBNull.Value AndAlso CBool(dr("PaymentTypePubIsCompulsory"))
        chkFriCompulsory.Checked = Not dr("PaymentTypeFriIsCompulsory") Is DBNull.Value AndAlso CBool(dr("PaymentTypeFriIsCompulsory"))
    End Sub

    ''' <summary>
    ''' gPaymentTypeID (the payment type last chosen on the contact screen) is edited, and used once:
    ''' the next opening adds a new payment type unless one is chosen again.
    ''' </summary>
    Private Sub frmPaymentTypeAddEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' lngID has to be set before PopulateForm, which reads it. Clearing the global right away
        ' means a later opening with no new choice starts in Add mode.
        lngID = gPaymentTypeID
        gPaymentTypeID = 0
        If lngID > 0 Then PopulateForm()
        ' The title is decided after PopulateForm because that call can reset lngID to 0 when the
        ' row is missing.
        Me.Text = If(lngID > 0, "Payment Type - Edit", "Payment Type - Add")
    End Sub

    ''' <summary>
    ''' Save checks the data and saves it unless the required description is blank; SaveData closes
    ''' the form once the row is written.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        ' Only the "Save" and "Cancel" item keys do anything; any other explorer bar item is
        ' ignored.
        Select Case e.Item.Key
            Case "Save"
                ' CheckData only shows a message for a blank description and does not return a
                ' result, so the same test is repeated here to block the save. A description of
                ' only spaces is not empty and gets through both checks.
                CheckData()
                If Not String.IsNullOrEmpty(txtDescription.Text) Then SaveData()
            Case "Cancel"
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Shows an error message when the description is empty and turns every empty hours, break and
    ''' fixed-time box into 0. That covers 40 boxes: eight per day group (normal, time and a half,
    ''' double, double and a half, default break, break apply, paid break, fixed hours) for
    ''' weekdays, Friday, Saturday, Sunday and public holidays. Only empty text is replaced: text
    ''' such as "abc" or " " is left as it is, and txtMYOB and the check boxes are not touched.
    ''' </summary>
    Private Sub CheckData()

        If String.IsNullOrEmpty(txtDescription.Text) Then
            MessageBox.Show("Description is blank.", "Required Field", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
        If String.IsNullOrEmpty(txtNormal.Text) Then
            ' Assigning the number 0 to Text relies on Visual Basic's implicit conversion, so the
            ' box ends up holding the string "0".
            txtNormal.Text = 0
        End If

        If String.IsNullOrEmpty(txtHalf.Text) Then
            txtHalf.Text = 0
        End If
        If String.IsNullOrEmpty(txtTwo.Text) Then
            txtTwo.Text = 0
        End If
        If String.IsNullOrEmpty(txtTwoHalf.Text) Then
            txtTwoHalf.Text = 0
        End If

        If String.IsNullOrEmpty(txtDefaultBreak.Text) Then
            txtDefaultBreak.Text = 0
        End If
        If String.IsNullOrEmpty(txtBreakApply.Text) Then
            txtBreakApply.Text = 0
        End If
        If String.IsNullOrEmpty(txtPaidBreak.Text) Then
            txtPaidBreak.Text = 0
        End If

        If String.IsNullOrEmpty(txtFixHours.Text) Then
            txtFixHours.Text = 0
        End If

        ' The Friday group mirrors the weekday group above, with its own paid break and
        ' fixed-hours boxes.
        If String.IsNullOrEmpty(txtFriNormal.Text) Then
            txtFriNormal.Text = 0
        End If

        If String.IsNullOrEmpty(txtFriOneHalf.Text) Then
            txtFriOneHalf.Text = 0
        End If
        If String.IsNullOrEmpty(txtFriTwo.Text) Then
            txtFriTwo.Text = 0
        End If
        If String.IsNullOrEmpty(txtFriTwoHalf.Text) Then
            txtFriTwoHalf.Text = 0
        End If

        If String.IsNullOrEmpty(txtFriDefaultBreak.Text) Then
            txtFriDefaultBreak.Text = 0
        End If
        If String.IsNullOrEmpty(txtFriBreakApply.Text) Then
            txtFriBreakApply.Text = 0
        End If
        If String.IsNullOrEmpty(txtFriPaidBreak.Text) Then
            txtFriPaidBreak.Text = 0
        End If

        If String.IsNullOrEmpty(txtFriFixHours.Text) Then
            txtFriFixHours.Text = 0
        End If

        ' The Saturday group gets the same eight defaults; each day group is checked
        ' independently, so a filled weekday value is not copied here.
        If String.IsNullOrEmpty(txtSatNormal.Text) Then
            txtSatNormal.Text = 0
        End If

        If String.IsNullOrEmpty(txtSatOneHalf.Text) Then
            txtSatOneHalf.Text = 0
        End If
        If String.IsNullOrEmpty(txtSatTwo.Text) Then
            txtSatTwo.Text = 0
        End If
        If String.IsNullOrEmpty(txtSatTwoHalf.Text) Then
            txtSatTwoHalf.Text = 0
        End If

        If String.IsNullOrEmpty(txtSatDefaultBreak.Text) Then
            txtSatDefaultBreak.Text = 0
        End If
        If String.IsNullOrEmpty(txtSatBreakApply.Text) Then
            txtSatBreakApply.Text = 0
        End If
        If String.IsNullOrEmpty(txtSatPaidBreak.Text) Then
            txtSatPaidBreak.Text = 0
        End If

        If String.IsNullOrEmpty(txtSatFixHours.Text) Then
            txtSatFixHours.Text = 0
        End If

        ' The Sunday group gets the same eight defaults.
        If String.IsNullOrEmpty(txtSunNormal.Text) Then
            txtSunNormal.Text = 0
        End If

        If String.IsNullOrEmpty(txtSunOneHalf.Text) Then
            txtSunOneHalf.Text = 0
        End If
        If String.IsNullOrEmpty(txtSunTwo.Text) Then
            txtSunTwo.Text = 0
        End If
        If String.IsNullOrEmpty(txtSunTwoHalf.Text) Then
            txtSunTwoHalf.Text = 0
        End If

        If String.IsNullOrEmpty(txtSunDefaultBreak.Text) Then
            txtSunDefaultBreak.Text = 0
        End If
        If String.IsNullOrEmpty(txtSunBreakApply.Text) Then
            txtSunBreakApply.Text = 0
        End If
        If String.IsNullOrEmpty(txtSunPaidBreak.Text) Then
            txtSunPaidBreak.Text = 0
        End If

        If String.IsNullOrEmpty(txtSunFixHours.Text) Then
            txtSunFixHours.Text = 0
        End If

        ' The public holiday boxes use "Public" in most names but "Pub" for the paid break and
        ' fixed-hours boxes, and both spellings have to be kept in step with the boxes
        ' PopulateForm fills.
        If String.IsNullOrEmpty(txtPublicNormal.Text) Then
            txtPublicNormal.Text = 0
        End If

        If String.IsNullOrEmpty(txtPublicOneHalf.Text) Then
            txtPublicOneHalf.Text = 0
        End If
        If String.IsNullOrEmpty(txtPublicTwo.Text) Then
            txtPublicTwo.Text = 0
        End If
        If String.IsNullOrEmpty(txtPublicTwoHalf.Text) Then
            txtPublicTwoHalf.Text = 0
        End If

        If String.IsNullOrEmpty(txtPublicDefaultBreak.Text) Then
            txtPublicDefaultBreak.Text = 0
        End If
        If String.IsNullOrEmpty(txtPublicBreakApply.Text) Then
            txtPublicBreakApply.Text = 0
        End If
        If String.IsNullOrEmpty(txtPubPaidBreak.Text) Then
            txtPubPaidBreak.Text = 0
        End If

        If String.IsNullOrEmpty(txtPubFixHours.Text) Then
            txtPubFixHours.Text = 0
        End If
    End Sub

End Class
