' Lists contacts from the database, filtered by a name fragment and an active flag, and lets the
' user register, update or delete a fingerprint for the selected contact through the axBioPlugIn
' control. PopulateDataGrid rebuilds the grid from a fresh DataSet on load, on Search, and after
' each explorer-bar action that raises no error. Binding the grid fires the layout handler, which
' hides the key and status columns, and the row handler, which fills an added Registered column
' from whether a PERSON row matched. The plug-in is disposed when the form closes.
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Win.Misc

Public Class frmContactBioRegister
    Private FormParent As Form = Nothing
    Private frm As Form
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Keeps the given form in FormParent; the parameterless constructor leaves it Nothing.
    ''' </summary>
    Public Sub New(ByVal frm As Form)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.FormParent = frm
    End Sub

    Private Sub PopulateDataGrid()
        Dim ds As New DataSet
        ' Wrapping the text in % lets LIKE match it anywhere in "First Last", so "an" finds "Dan
        ' Smith"; an empty box gives "%%", leaving the active flag as the only real filter.
        Dim SearchName As String = "%" & txtName.Text & "%"

        Dim sql As String

        Dim sqlCmd As SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter

        Try
            sql = "SELECT ContactID, ContactEmployeeNumber, ContactLastName, ContactFirstName, ContactIsActive FROM xContacts WHERE(ContactIsActive = @ContactIsActive) AND (ContactFirstName + N' ' + ContactLastName LIKE @ContactName)ORDER BY ContactLastName, ContactFirstName"
            ' This assignment replaces the one above. The LEFT OUTER JOIN keeps contacts that have
            ' no PERSON row, whose STATUS then comes back as DBNull and is shown as unregistered.
            sql = "SELECT xContacts.ContactID, xContacts.ContactEmployeeNumber, xContacts.ContactLastName, xContacts.ContactFirstName, xContacts.ContactIsActive, PERSON.STATUS FROM xContacts LEFT OUTER JOIN PERSON ON xContacts.ContactID = PERSON.REGISTRATIONNO WHERE(xContacts.ContactIsActive = @ContactIsActive) AND (xContacts.ContactFirstName + N' ' + xContacts.ContactLastName LIKE @ContactName)ORDER BY xContacts.ContactLastName, xContacts.ContactFirstName"
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                sqlCmd = New SqlClient.SqlCommand(sql, conn)
                conn.Open()
                With sqlCmd
                    ' Name and flag go in as parameters rather than being joined into the SQL
                    ' text, so quotes in the search box cannot change the query.
                    .Parameters.AddWithValue("@ContactName", SearchName).Value = SearchName
                    .Parameters.AddWithValue("@ContactIsActive", chkIsActive.Checked).Value = chkIsActive.Checked
                End With

                da = New SqlClient.SqlDataAdapter(sqlCmd)
                da.Fill(ds, "xContacts")
                ' The Registered column is added empty after Fill so the grid shows it; its values
                ' are set per row in dg_InitializeRow, not by the query.
                ds.Tables(0).Columns.Add("Registered")

            End Using

            ' Binding a new DataSet replaces the previous rows and raises InitializeLayout and
            ' InitializeRow on the grid.
            dg.DataSource = ds
            dg.DataBind()

            UcGrid.MyGrid = dg

        Catch ex As Exception
            ' On any failure while connecting, querying or binding, the user is told and the grid
            ' keeps whatever it showed before.
            MessageBox.Show("Unable to load the contact list. " & ex.Message, "Search Contacts", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        With dg.DisplayLayout

            .BorderStyle = UIElementBorderStyle.SolidAutoErase
            ' Hidden columns stay in each row, so the handlers below can still read ContactID and
            ' STATUS.
            .Bands(0).Columns("ContactID").Hidden = True
            .Bands(0).Columns("ContactEmployeeNumber").Width = 150
            .Bands(0).Columns("ContactEmployeeNumber").Header.Caption = "Emp Number"
            .Bands(0).Columns("ContactFirstName").Width = 150
            .Bands(0).Columns("ContactFirstName").Header.Caption = "First Name"
            .Bands(0).Columns("ContactLastName").Width = 300
            .Bands(0).Columns("ContactLastName").Header.Caption = "Last Name"
            .Bands(0).Columns("ContactIsActive").Hidden = True
            .Bands(0).Columns("STATUS").Hidden = True
        End With
    End Sub

    Private Sub dg_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dg.InitializeRow

        ' DBNull here means the join found no PERSON row for this ContactID; any other value, even
        ' an empty one, counts as registered and colours the row blue.
        If e.Row.Cells("STATUS").Value Is System.DBNull.Value Then
            e.Row.Cells("Registered").Value = "unregistered"
        Else
            e.Row.Cells("Registered").Value = "registered"
            e.Row.Appearance.ForeColor = Color.Blue
        End If

    End Sub

    Private Sub frmContactBioRegister_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The fingerprint plug-in is released as the form closes.
        axBioPlugIn.Dispose()
    End Sub

    Private Sub frmContactBioRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        PopulateDataGrid()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        PopulateDataGrid()

    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick

        Try

            Select Case e.Item.Key
                Case "Register"

                    ' Each action needs a selected row with a ContactID; without one the user is
                    ' told and nothing is sent to the plug-in.
                    If dg.ActiveRow Is Nothing OrElse dg.ActiveRow.Cells("ContactID").Value Is Nothing Then
                        MessageBox.Show("You have not select a contact to register. Select a contact from list to register", "Select Contact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Else
                        Select Case MessageBox.Show("Registering - " & dg.ActiveRow.Cells("ContactLastName").Value & ", " & dg.ActiveRow.Cells("ContactFirstName").Value, "Registering", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                            Case Windows.Forms.DialogResult.Yes
                                ' ContactID is the same value the query joins to
                                ' PERSON.REGISTRATIONNO, which is how a registration later shows
                                ' up in the Registered column.
                                axBioPlugIn.RegisterPrint(dg.ActiveRow.Cells("ContactID").Value)
                            Case Windows.Forms.DialogResult.No
                        End Select
                    End If

                Case "Edit"

                    If dg.ActiveRow Is Nothing OrElse dg.ActiveRow.Cells("ContactID").Value Is Nothing Then
                        MessageBox.Show("You have not select a contact to edit. Select a contact from list to edit", "Select Contact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Else
                        Select Case MessageBox.Show("Editing - " & dg.ActiveRow.Cells("ContactLastName").Value & ", " & dg.ActiveRow.Cells("ContactFirstName").Value, "Editing", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                            Case Windows.Forms.DialogResult.Yes
                                axBioPlugIn.UpdatePrint(dg.ActiveRow.Cells("ContactID").Value)
                            Case Windows.Forms.DialogResult.No
                        End Select
                    End If

                Case "Unregister"

                    If dg.ActiveRow Is Nothing OrElse dg.ActiveRow.Cells("ContactID").Value Is Nothing Then
                        MessageBox.Show("You have not select a contact to unregister. Select a contact from list to unregister", "Select Contact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Else
                        Select Case MessageBox.Show("Unregistering - " & dg.ActiveRow.Cells("ContactLastName").Value & ", " & dg.ActiveRow.Cells("ContactFirstName").Value, "Unregistering", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                            Case Windows.Forms.DialogResult.Yes
                                axBioPlugIn.DeletePrint(dg.ActiveRow.Cells("ContactID").Value)
                            Case Windows.Forms.DialogResult.No
                        End Select
                    End If

            End Select

            ' Reloading after the action refreshes the Registered column; it also runs when the
            ' user answered No or the key matched no case, but not after an exception.
            PopulateDataGrid()
        Catch ex As Exception
            ' Errors from the plug-in calls or the reload land here, so the grid is not refreshed
            ' in that case.
            MessageBox.Show("The fingerprint action could not be completed. " & ex.Message, "Fingerprint", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub


End Class
