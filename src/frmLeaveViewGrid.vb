''' <summary>
''' Shows a read-only, two-level grid of annual and sick leave that starts on one chosen day. On
''' load, Populate_dg runs two queries. The first gets the absence types of those two kinds; the
''' second gets the leave rows of those types whose start falls on the day held in m_dt. The two
''' results are copied into one DataSet, linked by AbsentTypeID, bound to the grid and fully
''' expanded. dg_InitializeLayout then hides the ID columns and sets captions, widths, date formats
''' and disabled cells on both bands.
''' </summary>
Public Class frmLeaveViewGrid
    Private m_dt As Date

#Region " Constructors "

    Public Sub New(ByVal dt As Date)

        InitializeComponent()

        ' Only the date part is used later, because Populate_dg strips the time of day before
        ' querying.
        m_dt = dt

    End Sub

#End Region

#Region " Methods "

    Private Sub Populate_dg()

        Dim ds As New DataSet
        Dim dsAbsentCodes As New DataSet
        Dim dsLeave As New DataSet
        '
        Dim strSQL As String


        ' The join with GROUP BY lists a type only if it has at least one tLeave row on any date,
        ' so a parent row can appear with no children for the chosen day.
        strSQL = "SELECT tAbsentType.AbsentTypeID, tAbsentType.AbsentTypeDescription" & _
                 " FROM tAbsentType INNER JOIN" & _
                 " tLeave ON tAbsentType.AbsentTypeID = tLeave.AbsentTypeID" & _
                 " GROUP BY tAbsentType.AbsentTypeID, tAbsentType.AbsentTypeDescription" & _
                 " HAVING (tAbsentType.AbsentTypeDescription = 'Annual Leave')" & _
                 " OR (tAbsentType.AbsentTypeDescription = 'Sick Leave')"

        '  get codes into datset
        Using cn As New SqlClient.SqlConnection(gConnectionString)

            Dim cmdAbsentCodes As New SqlClient.SqlCommand(strSQL, cn)
            cn.Open()
            Dim adpAbsentCodes As New SqlClient.SqlDataAdapter(cmdAbsentCodes)
            adpAbsentCodes.Fill(dsAbsentCodes, "tAbsentType")
            cn.Close()

        End Using

        '  get all leave between selected dates
        strSQL = "SELECT tLeave.AbsentTypeID, tLeave.LeaveDescription," & _
                 " tLeave.LeaveStartDate, tLeave.LeaveEndDate" & _
                 " FROM tAbsentType INNER JOIN" & _
                 " tLeave ON tAbsentType.AbsentTypeID = tLeave.AbsentTypeID" & _
                 " WHERE (tAbsentType.AbsentTypeDescription = 'Annual Leave')" & _
                 " AND (tLeave.LeaveStartDate BETWEEN @DayStart AND @DayEnd)" & _
                 " OR (tAbsentType.AbsentTypeDescription = 'Sick Leave')" & _
                 " AND (tLeave.LeaveStartDate BETWEEN @DayStart AND @DayEnd)" & _
                 " ORDER BY tLeave.LeaveStartDate, tLeave.LeaveEndDate"

        Using cn As New SqlClient.SqlConnection(gConnectionString)

            Dim cmdLeave As New SqlClient.SqlCommand(strSQL, cn)
            cmdLeave.Parameters.Add("@DayStart", SqlDbType.DateTime).Value = m_dt.Date
            ' 86399 seconds is 23:59:59, so for m_dt = 5 March 14:30 the range runs from 5 March
            ' 00:00:00 to 5 March 23:59:59.
            cmdLeave.Parameters.Add("@DayEnd", SqlDbType.DateTime).Value = m_dt.Date.AddSeconds(86399)
            cn.Open()
            Dim adpLeave As New SqlClient.SqlDataAdapter(cmdLeave)
            adpLeave.Fill(dsLeave, "tLeave")
            cn.Close()

        End Using

        '  create ds strucutre
        ds.Tables.Add(dsAbsentCodes.Tables(0).Copy)
        ' Copies are added because a DataTable already owned by another DataSet cannot be added to
        ' a second one.
        ds.Tables.Add(dsLeave.Tables(0).Copy)

        ' Table 0 is the parent and table 1 the child. Every leave row's type is annual or sick
        ' leave, and each such type with leave appears in table 0, so the relation's default
        ' constraints hold.
        Dim dr1 As New DataRelation("Summary",
                                    ds.Tables(0).Columns("AbsentTypeID"),
                                    ds.Tables(1).Columns("AbsentTypeID"))

        ds.Relations.Add(dr1)

        '  set datasource and bind
        dg.DataSource = ds
        dg.DataBind()
        ' Passing True expands descendant rows too, so every leave row is visible without
        ' clicking.
        dg.Rows.ExpandAll(True)                             '   expand all rows

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

#End Region

#Region " Form Events "

    Private Sub frmLeaveViewGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Runs on Load, after the constructor has set m_dt.
        Populate_dg()

    End Sub

    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        ' Bands(0) is the absence-type table and Bands(1) the leave rows under the relation.
        ' Column keys here must match the SELECT column names in Populate_dg.
        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched

        '   hide all the unwanted columns
        dg.DisplayLayout.Bands(0).Columns("AbsentTypeID").Hidden = True
        '
        dg.DisplayLayout.Bands(0).Columns("AbsentTypeDescription").Header.Caption = "Leave Type"
        dg.DisplayLayout.Bands(0).Columns("AbsentTypeDescription").Width = 150
        ' Disabled activation stops the user from entering or editing these cells.
        dg.DisplayLayout.Bands(0).Columns("AbsentTypeDescription").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        '
        dg.DisplayLayout.Bands(1).Columns("AbsentTypeID").Hidden = True
        '
        dg.DisplayLayout.Bands(1).Columns("LeaveDescription").Header.Caption = "Leave Type"
        dg.DisplayLayout.Bands(1).Columns("LeaveDescription").Width = 250
        dg.DisplayLayout.Bands(1).Columns("LeaveDescription").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

        dg.DisplayLayout.Bands(1).Columns("LeaveStartDate").Header.Caption = "Start"
        dg.DisplayLayout.Bands(1).Columns("LeaveStartDate").Width = 150
        dg.DisplayLayout.Bands(1).Columns("LeaveStartDate").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        ' Shows dates as day/month/year, so 5 March 2021 appears as 05/03/2021.
        dg.DisplayLayout.Bands(1).Columns("LeaveStartDate").Format = "dd/MM/yyyy"
        '
        dg.DisplayLayout.Bands(1).Columns("LeaveEndDate").Header.Caption = "End"
        dg.DisplayLayout.Bands(1).Columns("LeaveEndDate").Width = 150
        dg.DisplayLayout.Bands(1).Columns("LeaveEndDate").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        dg.DisplayLayout.Bands(1).Columns("LeaveEndDate").Format = "dd/MM/yyyy"

    End Sub

#End Region

End Class
