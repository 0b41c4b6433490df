' Stand-in for Microsoft SQL Server (SQL Server can't run here): a TDS 7.4 server on TCP that keeps its
' databases in SQLite files, and a SQL Server Browser on UDP that resolves named instances to it.
' Usage: dotnet run --project stubs/SqlServer [-- --port 1433] [--browser-port 1434] [--data stubs/SqlServer/data]
'        [--load <database> <script file>]  (runs the script's batches in the database, then ends)
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Server
    Sub Main(args As String())
        CultureInfo.DefaultThreadCurrentCulture = CultureInfo.InvariantCulture
        CultureInfo.CurrentCulture = CultureInfo.InvariantCulture
        Dim port = 1433, browserPort = 1434, load As String() = Nothing
        Engine.DataDir = Path.Combine("stubs", "SqlServer", "data")
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--browser-port" : browserPort = CInt(args(i + 1))
                Case "--data" : Engine.DataDir = args(i + 1)
                Case "--verbose" : Engine.Verbose = args(i + 1) = "1"
                Case "--load" : load = {args(i + 1), args(i + 2)}
            End Select
        Next
        Directory.CreateDirectory(Engine.DataDir)
        If Not File.Exists(Path.Combine(Engine.DataDir, "master.db")) Then Engine.Create("master")
        If load IsNot Nothing Then
            Using engine As New Engine
                engine.Use(load(0))
                For Each part In Text.RegularExpressions.Regex.Split(File.ReadAllText(load(1)), "^\s*GO\s*$", Text.RegularExpressions.RegexOptions.Multiline)
                    If Not engine.Batch(part, New Dictionary(Of String, Object), New TdsWriter, False) Then Environment.Exit(1)
                Next
            End Using
            Return
        End If
        Dim listener As New TcpListener(IPAddress.Any, port)
        listener.Start()
        If browserPort > 0 Then
            Try
                Dim udp As New UdpClient(New IPEndPoint(IPAddress.Any, browserPort))
                Call New Thread(Sub() Browser(udp, port)) With {.IsBackground = True}.Start()
            Catch ex As SocketException
                Console.Error.WriteLine("SQL Browser not started (UDP port " & browserPort & "): " & ex.Message)
            End Try
        End If
        Console.WriteLine("SQL Server stand-in listening on TCP port " & port & ", browser on UDP port " & browserPort & ", data in " & Path.GetFullPath(Engine.DataDir))
        Do
            Dim client = listener.AcceptTcpClient()
            Call New Thread(Sub() Serve(client)) With {.IsBackground = True}.Start()
        Loop
    End Sub

    ''' <summary>SQL Server Browser (SSRP): any instance asked for is this server's TCP port.</summary>
    Private Sub Browser(udp As UdpClient, port As Integer)
        Do
            Dim from As New IPEndPoint(IPAddress.Any, 0), req = udp.Receive(from)
            If req.Length = 0 OrElse req(0) < 2 OrElse req(0) > 4 Then Continue Do
            Dim instance = If(req(0) = 4, Encoding.ASCII.GetString(req, 1, req.Length - 1).TrimEnd(ChrW(0)), "CYROFEN")
            Dim text = Encoding.ASCII.GetBytes("ServerName;" & Environment.MachineName & ";InstanceName;" & instance & ";IsClustered;No;Version;11.0.2100.60;tcp;" & port & ";;")
            Dim answer = New Byte() {5, CByte(text.Length And 255), CByte(text.Length >> 8)}.Concat(text).ToArray()
            udp.Send(answer, answer.Length, from)
        Loop
    End Sub

    ''' <summary>One client connection: PRELOGIN, LOGIN7, then SQL batches, RPCs and transaction requests.</summary>
    Private Sub Serve(client As TcpClient)
        Using engine As New Engine, stream = client.GetStream()
            Try
                Dim ts As New TdsStream(stream)
                Do
                    Dim type As Byte, reset As Boolean
                    Dim msg = ts.Read(type, reset)
                    If msg Is Nothing Then Exit Do
                    Dim w As New TdsWriter, r As New TdsReader(msg)
                    Try
                        If reset Then engine.Reset()
                        Select Case type
                            Case &H12 : w.PreLogin()
                            Case &H10
                                ' Only the database name is read from LOGIN7, so any user name and
                                ' password are accepted when the database opens. SQL Server checks
                                ' the credentials and fails with 18456.
                                Dim failed = engine.Login(r.LoginString(68))
                                If failed IsNot Nothing Then
                                    w.Error(4060, failed, 11) : w.Done(&HFD, 2, 0, 0)
                                Else
                                    w.EnvChange(1, engine.DbName, "master")
                                    w.EnvChange(7, TdsWriter.Collation, {})
                                    w.LoginAck()
                                    w.EnvChange(4, BitConverter.ToInt32(msg, 8).ToString(), "4096")
                                    w.Done(&HFD, 0, 0, 0)
                                End If
                            Case &H1
                                r.SkipHeaders()
                                engine.Batch(r.Rest(), New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase), w, False)
                            Case &H3 : Rpc(r, engine, w)
                            Case &HE
                                r.SkipHeaders()
                                engine.Transaction(r.U16(), w)
                            Case &H6 : w.Done(&HFD, &H20, 0, 0)
                        End Select
                    Catch ex As Exception
                        Console.Error.WriteLine("request failed: " & ex.Message)
                        w = New TdsWriter
                        w.Error(50000, ex.Message) : w.Done(&HFD, 2, 0, 0)
                    End Try
                    ts.Send(w.ToArray())
                Loop
            Catch ex As IOException
            End Try
        End Using
        client.Dispose()
    End Sub

    ''' <summary>RPC: sp_executesql (procedure id 10) with its statement, declarations and typed parameters.</summary>
    Private Sub Rpc(r As TdsReader, engine As Engine, w As TdsWriter)
        r.SkipHeaders()
        Dim len = r.U16(), proc = If(len = &HFFFF, If(r.U16() = 10, "sp_executesql", "?"), r.Text(len))
        r.U16()
        Dim values As New List(Of Object), p As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        While Not r.AtEnd
            Dim name = r.Text(r.U8())
            ' The parameter status flags are skipped, so OUTPUT parameters are never returned. SQL
            ' Server sends their values back after the call.
            r.U8()
            Dim v = r.Value()
            If values.Count >= 2 Then p(If(name.StartsWith("@"), name, "@" & name)) = v
            values.Add(v)
        End While
        ' Only sp_executesql runs here. Any other procedure, including sp_prepare or sp_execute by
        ' id, gets 2812.
        If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then Throw New SqlError(2812, "Could not find stored procedure '" & proc & "'.")
        Dim ok = engine.Batch(CStr(values(0)), p, w, True)
        w.ReturnStatus()
        w.Done(&HFE, If(ok, 0, 2), 0, 0)
    End Sub
End Module
