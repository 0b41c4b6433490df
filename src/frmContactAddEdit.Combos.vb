' Fills four drop-down grids on the contact form (department, salutation, payment type and default
' job), each from its own query through mdlGeneralMethods.returnSQLDataset. Each Populate method
' sets the data source, then the value and display columns, then calls DataBind. The matching
' InitializeLayout handler hides the ID column and sets widths and captions, finding columns by
' the names in the SELECT. Changing the payment type choice copies its ID into the shared
' gPaymentTypeID.
Partial Public Class frmContactAddEdit
    Inherits System.Windows.Forms.Form

#Region "Department Combo"
    Private Sub PopulateDepartmentCombo()
        ' Any failure in the query or the binding is reported in a message and leaves the combo
        ' as it was.
        Try
            'Create Datatable
            Dim dsFromDB As DataSet
            'SQL String
            Dim sqlString As String = "SELECT DepartmentID, DepartmentName FROM xDepartment ORDER BY DepartmentName"
            'Fill Dataset
            dsFromDB = mdlGeneralMethods.returnSQLDataset(sqlString, "xDepartment", "")
            'Set Data Source
            cmbDepartment.DataSource = dsFromDB
            'Set Val Member
            cmbDepartment.ValueMember = "DepartmentID"
            ' The stored value is DepartmentID and the shown text is DepartmentName. Both names
            ' must match the column names in the SELECT, as must those used in
            ' cmbDepartment_InitializeLayout.
            cmbDepartment.DisplayMember = "DepartmentName"
            'Populate
            cmbDepartment.DataBind()
            ' Rows is zero-based, so this activates the first department in name order when
            ' there is one.
            If cmbDepartment.Rows.Count > 0 Then cmbDepartment.Rows(0).Activate()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region ""

    Private Sub cmbDepartment_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbDepartment.InitializeLayout
        Me.cmbDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ' Columns are looked up by the names in the query, so renaming a column in the SELECT
        ' means changing it here too.
        Me.cmbDepartment.DisplayLayout.Bands(0).Columns("DepartmentID").Hidden = True
        Me.cmbDepartment.DisplayLayout.Bands(0).Columns("DepartmentName").Width = 290
        Me.cmbDepartment.DisplayLayout.Bands(0).Columns("DepartmentName").Header.Caption = "Department"

    End Sub

#End Region

#End Region

#Region "Salute Combo"
    ''' <summary>
    ''' There is no ORDER BY, so the row order, and so which row gets activated below, is whatever
    ''' the database returns.
    ''' </summary>
    Private Sub PopulateSaluteCombo()
        Try
            'Create Datatable
            Dim dsFromDB As DataSet
            'SQL String
            Dim sqlString As String = "SELECT SalutationID, SalutationName FROM xSalutation"
            'Fill Dataset
            dsFromDB = mdlGeneralMethods.returnSQLDataset(sqlString, "xSalutation", "")
            'Set Data Source
            cmbSalute.DataSource = dsFromDB
            'Set Val Member
            cmbSalute.ValueMember = "SalutationID"
            cmbSalute.DisplayMember = "SalutationName"
            'Populate
            cmbSalute.DataBind()
            ' This activates the second row, not the first, and only when at least two salutations
            ' exist. With three rows, index 1, the second returned, becomes active; with a single
            ' row nothing is activated.
            If cmbSalute.Rows.Count > 1 Then cmbSalute.Rows(1).Activate()
        Catch ex As Exception
            ' As with the department combo, an error only shows its message, and the combo keeps
            ' whatever it had before.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region ""

    Private Sub cmbSalute_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbSalute.InitializeLayout
        Me.cmbSalute.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.cmbSalute.DisplayLayout.Bands(0).Columns("SalutationID").Hidden = True
        Me.cmbSalute.DisplayLayout.Bands(0).Columns("SalutationName").Width = 290
        Me.cmbSalute.DisplayLayout.Bands(0).Columns("SalutationName").Header.Caption = "Salutation"

    End Sub

#End Region

#End Region

#Region "Payment Type Combo"
    ''' <summary>
    ''' No row is activated after binding, so this method makes no initial payment type choice.
    ''' </summary>
    Private Sub PopulatePaymentCombo()
        Try
            'Create Datatable
            Dim dsFromDB As DataSet
            'SQL String
            Dim sqlString As String = "SELECT PaymentTypeID, PaymentTypeDescription FROM tPaymentType"
            'Fill Dataset
            dsFromDB = mdlGeneralMethods.returnSQLDataset(sqlString, "tPaymentType", "")
            'Set Data Source
            cmbPaymentType.DataSource = dsFromDB
            'Set Val Member
            cmbPaymentType.ValueMember = "PaymentTypeID"
            cmbPaymentType.DisplayMember = "PaymentTypeDescription"
            'Populate
            cmbPaymentType.DataBind()

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region ""

    ''' <summary>
    ''' The payment type chosen here is the one frmPaymentTypeAddEdit opens for editing.
    ''' </summary>
    Private Sub cmbPaymentType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentType.ValueChanged
        ' Val turns the bound value into a number, and text that isn't numeric gives 0. The global
        ' therefore always holds the ID of the current choice or 0.
        gPaymentTypeID = Val(cmbPaymentType.Value)
    End Sub

    ''' <summary>
    ''' The ID stays hidden while the description column shows under the caption "Type".
    ''' </summary>
    Private Sub cmbPaymentType_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbPaymentType.InitializeLayout
        Me.cmbPaymentType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.cmbPaymentType.DisplayLayout.Bands(0).Columns("PaymentTypeID").Hidden = True
        Me.cmbPaymentType.DisplayLayout.Bands(0).Columns("PaymentTypeDescription").Width = 290
        Me.cmbPaymentType.DisplayLayout.Bands(0).Columns("PaymentTypeDescription").Header.Caption = "Type"

    End Sub

#End Region

#End Region

#Region "Default Job Combo"
    ''' <summary>
    ''' Only jobs with JobIsActive = 1 and JobIsComplete = 0 are listed. For example, an active job
    ''' that is marked complete is left out.
    ''' </summary>
    Private Sub PopulateDefaultJobCombo()
        Try
            'Create Datatable
            Dim dsFromDB As DataSet
            'SQL String
            Dim sqlString As String = "SELECT JobID, JobNumber, JobCode, JobDescription FROM tJobs WHERE(JobIsActive = 1) And (JobIsComplete = 0)"
            'Fill Dataset
            dsFromDB = mdlGeneralMethods.returnSQLDataset(sqlString, "tJobs", "")
            'Set Data Source
            cmbDefaultJob.DataSource = dsFromDB
            'Set Val Member
            cmbDefaultJob.ValueMember = "JobID"
            ' The combo stores JobID but shows JobCode once a row is chosen, even though the
            ' drop-down lists number, code and description.
            cmbDefaultJob.DisplayMember = "JobCode"
            'Populate
            cmbDefaultJob.DataBind()

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region ""

    ''' <summary>
    ''' With JobID hidden, the visible columns are 100 + 100 + 250 = 450 wide. This is wider than
    ''' the 290 used by the other three combos, to fit the description.
    ''' </summary>
    Private Sub cmbDefaultJob_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbDefaultJob.InitializeLayout
        Me.cmbDefaultJob.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.cmbDefaultJob.DisplayLayout.Bands(0).Columns("JobID").Hidden = True
        Me.cmbDefaultJob.DisplayLayout.Bands(0).Columns("JobNumber").Width = 100
        Me.cmbDefaultJob.DisplayLayout.Bands(0).Columns("JobNumber").Header.Caption = "Number"
        Me.cmbDefaultJob.DisplayLayout.Bands(0).Columns("JobCode").Width = 100
        Me.cmbDefaultJob.DisplayLayout.Bands(0).Columns("JobCode").Header.Caption = "Code"
        Me.cmbDefaultJob.DisplayLayout.Bands(0).Columns("JobDescription").Width = 250
        Me.cmbDefaultJob.DisplayLayout.Bands(0).Columns("JobDescription").Header.Caption = "Description"

    End Sub

#End Region

#End Region
End Class
