' Builds a settings dialog for a relay's serial link: it fills each combo box with a list of
' choices, pre-selects the values stored under the Relay* setting keys, and writes the user's
' choices back under the same keys on Save. On Load, each Get* method builds a one-column string
' DataTable and binds it to its combo box with a default selection, and the stored values are
' applied afterwards so they take precedence. The SerialPort field is created in the constructor
' and disposed when the form closes.
Imports System.IO.Ports

Public Class frmSerialConfig
    ''' <summary>
    ''' Created in New and disposed in FormClosing, so it lives exactly as long as the form.
    ''' </summary>
    Private WithEvents commPort As SerialPort

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        commPort = New SerialPort
    End Sub

    ''' <summary>
    ''' Lists only the ports reported when the form loads; a device attached later appears only
    ''' after the dialog is reopened. With no ports the table has no rows and the combo box offers
    ''' nothing.
    ''' </summary>
    Private Sub GetPortName()
        Dim sPort As String
        Dim dTable As DataTable = New DataTable("PortName")
        Dim dColumn As DataColumn
        Dim dRow As DataRow

        ' Create first column and add to the DataTable.
        dColumn = New DataColumn()
        ' A String column keeps every value as text, the same form in which the settings are read
        ' and written.
        dColumn.DataType = Type.GetType("System.String")
        dColumn.ColumnName = "PortName"
        dColumn.AutoIncrement = False
        dColumn.ReadOnly = False
        dColumn.Unique = False
        ' Add the column to the DataColumnCollection.
        dTable.Columns.Add(dColumn)

        Dim sPortNames As String()
        sPortNames = SerialPort.GetPortNames()
        For Each sPort In sPortNames
            dRow = dTable.NewRow()
            dRow("PortName") = sPort
            dTable.Rows.Add(dRow)
        Next

        ' Display and value members name the same single column, so the shown text and the
        ' selected value are the same string.
        cmbPortName.DisplayMember = "PortName"
        cmbPortName.ValueMember = "PortName"
        cmbPortName.DataSource = dTable
    End Sub

    ''' <summary>
    ''' Offers a fixed list of rates from 1200 to 115200, stored as strings.
    ''' </summary>
    Private Sub GetBaudRate()
        Dim dTable As DataTable = New DataTable("BaudRate")
        Dim dColumn As DataColumn
        Dim dRow As DataRow

        ' Create first column and add to the DataTable.
        dColumn = New DataColumn()
        dColumn.DataType = Type.GetType("System.String")
        dColumn.ColumnName = "BaudRate"
        dColumn.AutoIncrement = False
        dColumn.ReadOnly = False
        dColumn.Unique = False
        ' Add the column to the DataColumnCollection.
        dTable.Columns.Add(dColumn)

        dRow = dTable.NewRow()
        dRow("BaudRate") = "1200"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("BaudRate") = "1800"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("BaudRate") = "2400"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("BaudRate") = "4800"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("BaudRate") = "7200"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("BaudRate") = "9600"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("BaudRate") = "14400"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("BaudRate") = "19200"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("BaudRate") = "38400"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("BaudRate") = "57600"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("BaudRate") = "115200"
        dTable.Rows.Add(dRow)

        cmbBaudRate.DisplayMember = "BaudRate"
        cmbBaudRate.ValueMember = "BaudRate"
        cmbBaudRate.DataSource = dTable
        ' The Integer 9600 is converted implicitly to the string "9600", selecting that row as the
        ' default until Load applies a stored value.
        cmbBaudRate.Text = 9600
    End Sub

    Private Sub GetDataBits()
        Dim dTable As DataTable = New DataTable("DataBits")
        Dim dColumn As DataColumn
        Dim dRow As DataRow

        ' Create first column and add to the DataTable.
        dColumn = New DataColumn()
        dColumn.DataType = Type.GetType("System.String")
        dColumn.ColumnName = "DataBits"
        dColumn.AutoIncrement = False
        dColumn.ReadOnly = False
        dColumn.Unique = False
        ' Add the column to the DataColumnCollection.
        dTable.Columns.Add(dColumn)

        dRow = dTable.NewRow()
        dRow("DataBits") = "7"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("DataBits") = "8"
        dTable.Rows.Add(dRow)

        cmbDatabit.DisplayMember = "DataBits"
        cmbDatabit.ValueMember = "DataBits"
        cmbDatabit.DataSource = dTable
        ' Default of 8 data bits, later replaced by the stored RelayDatabit value if one is read.
        cmbDatabit.Text = 8
    End Sub

    Private Sub GetStopBits()
        Dim dTable As DataTable = New DataTable("StopBits")
        Dim dColumn As DataColumn
        Dim dRow As DataRow

        ' Create first column and add to the DataTable.
        dColumn = New DataColumn()
        dColumn.DataType = Type.GetType("System.String")
        dColumn.ColumnName = "StopBits"
        dColumn.AutoIncrement = False
        dColumn.ReadOnly = False
        dColumn.Unique = False
        ' Add the column to the DataColumnCollection.
        dTable.Columns.Add(dColumn)

        dRow = dTable.NewRow()
        dRow("StopBits") = "1"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("StopBits") = "2"
        dTable.Rows.Add(dRow)

        cmbStopbit.DisplayMember = "StopBits"
        cmbStopbit.ValueMember = "StopBits"
        cmbStopbit.DataSource = dTable
        ' Default of one stop bit, replaced by RelayStopBit when that setting is read.
        cmbStopbit.Text = 1
    End Sub

    Private Sub GetHandshake()
        Dim dTable As DataTable = New DataTable("Handshake")
        Dim dColumn As DataColumn
        Dim dRow As DataRow

        ' Create first column and add to the DataTable.
        dColumn = New DataColumn()
        dColumn.DataType = Type.GetType("System.String")
        dColumn.ColumnName = "Handshake"
        dColumn.AutoIncrement = False
        dColumn.ReadOnly = False
        dColumn.Unique = False
        ' Add the column to the DataColumnCollection.
        dTable.Columns.Add(dColumn)

        dRow = dTable.NewRow()
        dRow("Handshake") = "None"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("Handshake") = "XOnXOff"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("Handshake") = "Hardware"
        dTable.Rows.Add(dRow)

        cmbHandshake.DisplayMember = "Handshake"
        cmbHandshake.ValueMember = "Handshake"
        cmbHandshake.DataSource = dTable
        ' Default handshake, applied before Load reads RelayHandshake.
        cmbHandshake.Text = "None"
    End Sub

    Private Sub GetParity()
        Dim dTable As DataTable = New DataTable("Parity")
        Dim dColumn As DataColumn
        Dim dRow As DataRow

        ' Create first column and add to the DataTable.
        dColumn = New DataColumn()
        dColumn.DataType = Type.GetType("System.String")
        dColumn.ColumnName = "Parity"
        dColumn.AutoIncrement = False
        dColumn.ReadOnly = False
        dColumn.Unique = False
        ' Add the column to the DataColumnCollection.
        dTable.Columns.Add(dColumn)

        dRow = dTable.NewRow()
        dRow("Parity") = "None"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("Parity") = "Odd"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("Parity") = "Even"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("Parity") = "Mark"
        dTable.Rows.Add(dRow)
        dRow = dTable.NewRow()
        dRow("Parity") = "Space"
        dTable.Rows.Add(dRow)

        ' Same binding pattern as the other lists; the five parity names are plain strings, and
        ' nothing here checks them against any enum.
        cmbParity.DisplayMember = "Parity"
        cmbParity.ValueMember = "Parity"
        cmbParity.DataSource = dTable
        cmbParity.Text = "None"
    End Sub

    Private Sub frmSerialConfig_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' DiscardInBuffer and DiscardOutBuffer throw InvalidOperationException on a port that is
        ' not open, so they run only when IsOpen is true; Dispose runs in both cases.
        If commPort.IsOpen Then
            commPort.DiscardInBuffer()
            commPort.DiscardOutBuffer()
        End If
        commPort.Dispose()
    End Sub

    ''' <summary>
    ''' All lists are bound first so that their defaults exist, and the stored settings then
    ''' overwrite them. Reversing the order would let each binding and default replace the stored
    ''' value.
    ''' </summary>
    Private Sub frmSerialConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'get port name
        GetPortName()

        'get baud rate
        GetBaudRate()

        'get data bits
        GetDataBits()

        'get stop bits
        GetStopBits()

        'get handshake
        GetHandshake()

        'get parity
        GetParity()

        ' Any exception ends this block silently. For example, CBool on a missing or non-boolean
        ' RelayEnable value throws, leaving the check box untouched. A failure on an earlier key
        ' also skips every line after it, and those controls keep their defaults.
        Try
            'set default value
            cmbPortName.Text = clsAppConfigSettings.ReadSetting("RelayPortName")
            cmbBaudRate.Text = clsAppConfigSettings.ReadSetting("RelayBaudRate") '9600
            cmbDatabit.Text = clsAppConfigSettings.ReadSetting("RelayDatabit") '8
            cmbStopbit.Text = clsAppConfigSettings.ReadSetting("RelayStopBit") '1
            cmbHandshake.Text = clsAppConfigSettings.ReadSetting("RelayHandshake") 'None
            cmbParity.Text = clsAppConfigSettings.ReadSetting("RelayParity") 'None
            ' CBool accepts "True" and "False", which is the form CStr produces when Save writes
            ' this key.
            chkEnable.Checked = CBool(clsAppConfigSettings.ReadSetting("RelayEnable"))


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes the seven keys in order, taking each combo's Text exactly as shown, with no
    ''' validation. If one write throws, the keys before it are already saved and the rest are not;
    ''' the user sees the error message. The form stays open after a successful save.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            'write settings
            clsAppConfigSettings.WriteSetting("RelayPortName", cmbPortName.Text)
            clsAppConfigSettings.WriteSetting("RelayBaudRate", cmbBaudRate.Text)
            clsAppConfigSettings.WriteSetting("RelayDatabit", cmbDatabit.Text)
            clsAppConfigSettings.WriteSetting("RelayStopBit", cmbStopbit.Text)
            clsAppConfigSettings.WriteSetting("RelayHandshake", cmbHandshake.Text)
            clsAppConfigSettings.WriteSetting("RelayParity", cmbParity.Text)
            clsAppConfigSettings.WriteSetting("RelayEnable", CStr(chkEnable.Checked))
        Catch ex As Exception
            MessageBox.Show("Settings were not saved: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without writing anything. Closing raises FormClosing, which disposes the port.
        Me.Close()
    End Sub
End Class
