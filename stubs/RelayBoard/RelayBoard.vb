' Stand-in for the serial relay board, a device that cannot be had here. It sits on one end of a
' pseudo-terminal pair made by socat (its path is the first argument); the program's RelayPortName
' names the other end. It reads the single command bytes that clsSerialRelayBoard sends, answers
' the check (90) and the power check (93) with one byte, switches relays 1-8 on (101-108, 100 =
' all) and off (111-118, 110 = all), and prints each relay change.
Imports System.IO

Module RelayBoard

    Private Const SoftwareVersion As Byte = 1
    ' Supply voltage in tenths of a volt (12.0 V).
    Private Const SupplyVoltage As Byte = 120

    Private ReadOnly blnRelays(8) As Boolean

    Sub Main(ByVal args As String())
        Dim strPort As String = If(args.Length > 0, args(0), "/tmp/ttyRelayBoard")
        Using port As New FileStream(strPort, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 0)
            Console.WriteLine("Relay board on " & strPort)
            Do
                Dim intByte As Integer = port.ReadByte()
                Select Case intByte
                    Case -1
                        Exit Do
                    Case 90
                        port.WriteByte(SoftwareVersion)
                    Case 93
                        port.WriteByte(SupplyVoltage)
                    Case 100 To 108
                        Switch(intByte - 100, True)
                    Case 110 To 118
                        Switch(intByte - 110, False)
                    Case Else
                        Console.WriteLine("Unknown command " & intByte)
                End Select
                port.Flush()
            Loop
        End Using
    End Sub

    ''' <summary>Relay 0 means all eight.</summary>
    Private Sub Switch(ByVal intRelay As Integer, ByVal blnOn As Boolean)
        For i As Integer = If(intRelay = 0, 1, intRelay) To If(intRelay = 0, 8, intRelay)
            If blnRelays(i) <> blnOn Then
                blnRelays(i) = blnOn
                Console.WriteLine("Relay " & i & If(blnOn, " ON", " OFF"))
            End If
        Next
    End Sub

End Module
