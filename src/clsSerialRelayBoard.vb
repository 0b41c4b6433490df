' Drives a relay board over a serial port by sending single command bytes. Connection settings are
' copied from the g_ prefixed values when an instance is built, and ConnectSerialPort applies them
' and opens the port each time a public method needs it. Relays maps a channel and state through
' GetCode to one byte and writes it, while CheckRelayboard and CheckPowerToRelayboard write a
' fixed byte and wait for a one-byte reply. On their normal path the public methods close the port
' again before returning, so the port is not held between calls.
Imports System.IO.Ports

Public Class clsSerialRelayBoard

#Region "Enum"

    Private Enum Input_ As Integer
        Channel1 = 17
        Channel2 = 18
        Channel3 = 19
        Channel4 = 17
        Channel5 = 17
        Channel6 = 17
        Channel7 = 17
        Channel8 = 17
    End Enum

    ''' <summary>
    ''' Command bytes for switching on: AllOn and each channel's code, so channel n on is sent as
    ''' 100 + n.
    ''' </summary>
    Private Enum OutPut_On As Integer
        AllOn = 100
        Channel1 = 101
        Channel2 = 102
        Channel3 = 103
        Channel4 = 104
        Channel5 = 105
        Channel6 = 106
        Channel7 = 107
        Channel8 = 108

    End Enum

    ''' <summary>
    ''' Command bytes for switching off, following the same pattern as the on codes: channel n off
    ''' is sent as 110 + n.
    ''' </summary>
    Private Enum OutPut_Off As Integer
        AllOff = 110
        Channel1 = 111
        Channel2 = 112
        Channel3 = 113
        Channel4 = 114
        Channel5 = 115
        Channel6 = 116
        Channel7 = 117
        Channel8 = 118
    End Enum

    ''' <summary>
    ''' Channels and Status are the public selectors for Relays; _All picks the all-channels code
    ''' rather than a single channel.
    ''' </summary>
    Public Enum Channels
        _All = 0
        _1 = 1
        _2 = 2
        _3 = 3
        _4 = 4
        _5 = 5
        _6 = 6
        _7 = 7
        _8 = 8
    End Enum

    Public Enum Status
        _On = 0
        _Off = 1
    End Enum


#End Region
    Dim strSerialPortName As String
    Dim strSerialBaudRate As String
    Dim strSerialDatabit As String
    Dim strSerialStopBit As String
    Dim strSerialHandshake As String
    Dim strParity As String
    ''' <summary>
    ''' One port instance is reused by every call and is only reconfigured while it is closed.
    ''' </summary>
    Private WithEvents commPort As New SerialPort
    Dim blnRead As Boolean
    Dim strData As String
    Public strRFiDData As String

#Region "Event"

    Public Event DataReceived(ByVal strData As String)

#End Region

#Region "Constructor & Destructor"

    Public Sub New()
        strSerialPortName = g_strSerialPortName
        strSerialBaudRate = g_strSerialBaudRate
        strSerialDatabit = g_strSerialDatabit
        strSerialStopBit = g_strSerialStopBit
        strSerialHandshake = g_strSerialHandshake
        strParity = g_strParity

        ' Reads and writes give up after 2000 ms with a TimeoutException, which the callers' Catch
        ' blocks turn into a failure result.
        commPort.ReadTimeout = 2000
        commPort.WriteTimeout = 2000

    End Sub

    Public Sub New(ByVal strPortName As String)
        ' Runs the default constructor first, so all settings and timeouts come from the g_
        ' values, then replaces only the port name.
        Me.New()
        strSerialPortName = strPortName
    End Sub
    ''' <summary>
    ''' Closes and releases the port; a later Open on the disposed port throws, so later calls
    ''' return their failure value.
    ''' </summary>
    Public Sub Dispose()

        commPort.Close()
        commPort.Dispose()

    End Sub

#End Region

#Region "Serial Port"

    ''' <summary>
    ''' Applies the stored settings and opens the port only when it is closed, returning True after
    ''' a successful Open. Any exception, such as CInt on a non-numeric baud rate or an unavailable
    ''' port name, is caught and yields False.
    ''' </summary>
    Private Function ConnectSerialPort() As Boolean
        Try
            If commPort.IsOpen = False Then
                commPort.PortName = strSerialPortName
                commPort.BaudRate = CInt(strSerialBaudRate)
                commPort.DataBits = CInt(strSerialDatabit)

                ' Only "1" and "2" are recognised, and any other text leaves StopBits at its
                ' current value; the handshake and parity selections below follow the same rule.
                Select Case strSerialStopBit
                    Case "1"
                        commPort.StopBits = IO.Ports.StopBits.One
                    Case "2"
                        commPort.StopBits = IO.Ports.StopBits.Two
                End Select

                Select Case strSerialHandshake
                    Case "None"
                        commPort.Handshake = IO.Ports.Handshake.None
                    Case "XOnXOff"
                        commPort.Handshake = IO.Ports.Handshake.XOnXOff
                    Case "Hardware"
                        ' "Hardware" maps to RTS/CTS flow control.
                        commPort.Handshake = IO.Ports.Handshake.RequestToSend
                End Select

                Select Case strParity
                    Case "None"
                        commPort.Parity = IO.Ports.Parity.None
                    Case "Odd"
                        commPort.Parity = IO.Ports.Parity.Odd
                    Case "Even"
                        commPort.Parity = IO.Ports.Parity.Even
                    Case "Mark"
                        commPort.Parity = IO.Ports.Parity.Mark
                    Case "Space"
                        commPort.Parity = IO.Ports.Parity.Space
                End Select

                commPort.Open()
                Return True
            Else
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts the channel and state to a command byte, opens the port, writes that one byte and
    ''' closes the port. The Boolean result converts to Integer under VB rules, so a sent command
    ''' returns -1 and a failed one 0.
    ''' </summary>
    Public Function Relays(ByVal enChannel As Channels, ByVal enStatus As Status) As Integer
        ' Fuction to on or off the selected channel in the relay board

        Dim byaData() As Byte = New Byte() {90}
        Try
            Select Case enStatus
                Case Status._On
                    byaData = GetCode(enChannel, True)
                Case Status._Off
                    byaData = GetCode(enChannel, False)
            End Select

            Dim blnSent As Boolean = ConnectSerialPort()
            If blnSent Then
                ' DoEvents before and after the write lets the UI process pending messages while
                ' the port call runs.
                Application.DoEvents()
                'Writing data to the port
                commPort.Write(byaData, 0, 1)

                Application.DoEvents()
            End If

            ' Close runs even when the port failed to open, so the next call reconfigures it from
            ' the stored settings.
            commPort.Close()
            Return blnSent
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns a one-byte array; for example Channels._3 with blnIsOn True gives 103, and with
    ''' False gives 113. A channel value outside the enum keeps the initial byte 90.
    ''' </summary>
    Private Function GetCode(ByVal enChannel As Channels, ByVal blnIsOn As Boolean) As Byte()
        Dim byaData() As Byte = New Byte() {90}
        If blnIsOn Then
            Select Case enChannel
                Case Channels._All
                    byaData = New Byte() {OutPut_On.AllOn}
                Case Channels._1
                    byaData = New Byte() {OutPut_On.Channel1}
                Case Channels._2
                    byaData = New Byte() {OutPut_On.Channel2}
                Case Channels._3
                    byaData = New Byte() {OutPut_On.Channel3}
                Case Channels._4
                    byaData = New Byte() {OutPut_On.Channel4}
                Case Channels._5
                    byaData = New Byte() {OutPut_On.Channel5}
                Case Channels._6
                    byaData = New Byte() {OutPut_On.Channel6}
                Case Channels._7
                    byaData = New Byte() {OutPut_On.Channel7}
                Case Channels._8
                    byaData = New Byte() {OutPut_On.Channel8}
            End Select
        Else
            Select Case enChannel
                Case Channels._All
                    byaData = New Byte() {OutPut_Off.AllOff}
                Case Channels._1
                    byaData = New Byte() {OutPut_Off.Channel1}
                Case Channels._2
                    byaData = New Byte() {OutPut_Off.Channel2}
                Case Channels._3
                    byaData = New Byte() {OutPut_Off.Channel3}
                Case Channels._4
                    byaData = New Byte() {OutPut_Off.Channel4}
                Case Channels._5
                    byaData = New Byte() {OutPut_Off.Channel5}
                Case Channels._6
                    byaData = New Byte() {OutPut_Off.Channel6}
                Case Channels._7
                    byaData = New Byte() {OutPut_Off.Channel7}
                Case Channels._8
                    byaData = New Byte() {OutPut_Off.Channel8}
            End Select
        End If
        Return byaData
    End Function

    ''' <summary>
    ''' Writes the fixed byte 90 and treats any one-byte reply as proof that the board is present.
    ''' </summary>
    Public Function CheckRelayboard() As Boolean
        Dim byaData() As Byte = New Byte() {90}
        Dim strData As String = ""

        Try
            If ConnectSerialPort() Then
                Application.DoEvents()

                'Writing data to the port
                commPort.Write(byaData, 0, 1)

                Application.DoEvents()

                ' ReadByte waits up to ReadTimeout for the board's reply; a board that sends
                ' nothing makes it throw, so this function returns False.
                strData = Chr(commPort.ReadByte)

            End If

            commPort.Close()
            ' Asc raises an ArgumentException on an empty string, so a port that could not be
            ' opened makes this function return False.
            strData = Asc(strData)
            Return True
        Catch ex As Exception
            strData = "Can not detect relay board."
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the fixed byte 93 and returns the character code of the single reply byte. A timeout,
    ''' a port that will not open (Asc on the empty string) or any other exception gives -1.
    ''' </summary>
    Public Function CheckPowerToRelayboard() As Integer
        Dim byaData() As Byte = New Byte() {93}
        Dim strData As String = ""

        Try
            If ConnectSerialPort() Then
                Application.DoEvents()

                'Writing data to the port
                commPort.Write(byaData, 0, 1)

                Application.DoEvents()

                ' ReadByte waits up to ReadTimeout for the board's reply, as in CheckRelayboard.
                strData = Chr(commPort.ReadByte)

            End If

            commPort.Close()
            Return Asc(strData)
        Catch ex As Exception

            Return -1
        End Try
    End Function

#End Region

End Class
