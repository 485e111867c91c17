' Stand-in for the radio gateway and the field nodes behind it, a device that is not on this
' machine. It runs on the other end of TelmeTra's serial line and simulates the installation that
' TelmeTra's own Telmetra.ini describes: every node named by its Node and Vane lines, with four
' valves, a clock, a battery, a humidity sensor and neighbours worked out from the plan places.
' Each answer is worked out from the frames received and from that state. It prints what it
' receives (<-) and sends (->).
'   mono Gateway.exe <port> <Telmetra.ini>
Imports System.IO.Ports
Imports System.Text

Module Gateway
    Class Stepx
        Public Valve, Start, Seconds, Day, Every As Integer
    End Class

    Class Node
        Public No As Integer
        Public X, Y As Integer
        Public Sensor As Boolean
        Public Offset As Double            ' node clock less the time of day, seconds
        Public Battery As Integer = 370
        Public Reset As Boolean = True     ' the first status after power-up reports a CPU reset
        Public Humidity As Double = 40
        Public Dry, Wet As Integer         ' the humidity sensor's 00 % and 100 % calibration
        Public Steps As New List(Of Stepx)
        Public NewSteps As New List(Of Stepx)
        Public Master As Boolean
        Public Params(4)(), HumParams(4)() As Byte
        Public Settings As Byte()
        Public Until(4) As Double          ' node clock at which a running valve stops, 0 = off
        Public Started(4) As Double
        Public Litres(4) As Integer
        Public Changed(4) As Boolean
        Public Code(4) As Integer          ' valve status: 1 programme start, 2 end, 5 on, 6 off
        Public LastRun(4) As Integer       ' day*86400 + start of the last programme step run
        Public Function Clock() As Double
            Return (Date.Now.TimeOfDay.TotalSeconds + Offset + 86400) Mod 86400
        End Function
    End Class

    ReadOnly Nodes As New SortedDictionary(Of Integer, Node)
    Dim GateX, GateY As Integer
    Dim Port As SerialPort
    Dim NetCheck As Boolean
    Dim Polls As Integer
    ReadOnly Texts As New Dictionary(Of Integer, String)
    ReadOnly Descriptions As New Dictionary(Of Integer, String)
    Dim EmailPort As Integer
    Dim Ssid As String = "", Password As String = "", Connected As Boolean
    ReadOnly Script As New List(Of String)

    Sub Main(args As String())
        Load(args(1))
        Port = New SerialPort(args(0), 19200) With {.ReadTimeout = 50}
        Port.Open()
        Console.WriteLine("gateway on " & args(0) & ", nodes " & String.Join(" ", Nodes.Keys))
        Dim buf As New List(Of Byte)
        Dim last = Date.Now
        Dim read = File.GetLastWriteTime(args(1))
        Do
            ' Valves and nodes that the program saves to its ini join the installation.
            If File.GetLastWriteTime(args(1)) <> read Then read = File.GetLastWriteTime(args(1)) : Load(args(1))
            Try
                buf.Add(CByte(Port.ReadByte()))
                last = Date.Now
            Catch ex As TimeoutException
                ' A piece of a frame that nothing completes is dropped.
                If buf.Count > 0 AndAlso (Date.Now - last).TotalMilliseconds > 700 Then Handle_text(buf) : buf.Clear()
            End Try
            While Take(buf)
            End While
            Run_programmes()
        Loop
    End Sub

    ''' <summary>Reads the installation from the ini: Node lines and the node of each Vane line.</summary>
    Sub Load(ini As String)
        For Each line In File.ReadAllLines(ini)
            Dim v = line.Substring(line.IndexOf("=") + 1)
            If line.StartsWith("Node =") Then
                Dim n = Field(v, "N", 3)
                If n = 1 Then GateX = Field(v, "X", 4) : GateY = Field(v, "Y", 4) : Continue For
                With Get_node(n)
                    .X = Field(v, "X", 4) : .Y = Field(v, "Y", 4) : .Sensor = .Sensor Or Field(v, "S", 1) > 0
                End With
            ElseIf line.StartsWith("Vane =") Then
                Dim n = Field(v, "N", 3) \ 10
                If n > 1 Then Get_node(n)
                Dim s = Field(v, "S", 3)
                If s > 1 Then Get_node(s).Sensor = True
            End If
        Next
    End Sub

    Function Field(v As String, key As String, size As Integer) As Integer
        Dim p = v.IndexOf(" " & key & "=")
        If p < 0 Then Return 0
        Return Val(v.Substring(p + key.Length + 2, size))
    End Function

    Function Get_node(n As Integer) As Node
        If Not Nodes.ContainsKey(n) Then
            ' Until the first time frame a node's clock is off by a few minutes.
            Nodes(n) = New Node With {.No = n, .Offset = 60 * n, .Battery = 380 - 3 * n, .Humidity = 30 + 5 * (n Mod 8)}
        End If
        Return Nodes(n)
    End Function

    ''' <summary>Takes one whole frame or text line off the front of buf, if there is one.</summary>
    Function Take(buf As List(Of Byte)) As Boolean
        If buf.Count < 2 Then Return False
        Select Case buf(0)
            Case 2, 3, 10, 19, 20, 21, 37
                Dim size = buf(1) + 2
                If buf.Count < size Then Return False
                Dim f = buf.GetRange(0, size).ToArray()
                buf.RemoveRange(0, size)
                Console.WriteLine("<- " & BitConverter.ToString(f).Replace("-", " "))
                Handle_frame(f)
                Return True
        End Select
        Dim cr = buf.IndexOf(13)
        If cr < 0 Then Return False
        Handle_text(buf.GetRange(0, cr))
        buf.RemoveRange(0, cr + 1)
        Return True
    End Function

    Sub Handle_frame(f As Byte())
        Select Case f(0)
            Case 37 ' poll: the nodes' chance to report
                Report()
            Case 2 ' time broadcast
                For Each n In Nodes.Values
                    Set_time(n, f)
                Next
            Case 3
                Node_frame(f)
            Case 10 ' net check start / stop
                NetCheck = f(5) = 1
                If NetCheck Then Neighbours()
            Case 21 ' WiFi command buttons
                Select Case f(2)
                    Case 0 : Say("> WiFi LIST: " & If(Ssid = "", "no network set", Ssid))
                    Case 2
                        Connected = Ssid <> "" And Password <> ""
                        Say("> WiFi CONNECT " & Ssid & If(Connected, " OK", " FAILED"))
                    Case 4 : Say("> WiFi STATUS: " & If(Connected, "connected to " & Ssid, "not connected"))
                    Case 6
                        Dim recipient = Text_of(69)
                        Say("> EMAIL TEST " & If(Connected And recipient <> "", "sent to " & recipient & " (" & Text_of(76) & ")", "not sent"))
                    Case 8 : Connected = False : Say("> WiFi RESET")
                End Select
            Case 19 ' an e-mail text, kept in its slot
                Texts(f(2)) = Ascii(f, 3)
                If f(2) = 65 Then Ssid = Texts(65)
                If f(2) = 66 Then Password = Texts(66)
                Say(": " & f(2) & "=" & Texts(f(2)) & vbLf)
            Case 20
                If f(1) = 24 Then
                    EmailPort = f(3) + f(4) * 256
                    Say("> EMAIL PORT " & EmailPort)
                Else
                    Descriptions(f(2)) = Ascii(f, 5)
                    Say(": VANE " & f(3) & f(4) & " " & Descriptions(f(2)) & vbLf)
                End If
        End Select
    End Sub

    Function Ascii(f As Byte(), from As Integer) As String
        Dim s = Encoding.ASCII.GetString(f, from, f.Length - from)
        Return s.Substring(0, If(s.IndexOf(Chr(0)) < 0, s.Length, s.IndexOf(Chr(0))))
    End Function

    Function Text_of(slot As Integer) As String
        Return If(Texts.ContainsKey(slot), Texts(slot), "")
    End Function

    ''' <summary>The WiFi set-up screen's lines: SSID, password, script lines and SCR.</summary>
    Sub Handle_text(bytes As List(Of Byte))
        Dim line = Encoding.ASCII.GetString(bytes.ToArray()).Trim()
        Console.WriteLine("<- " & line)
        If line = "" Then Return
        If line.StartsWith("SSID=") Then
            Ssid = line.Substring(5) : Say("> SSID " & Ssid)
        ElseIf line.StartsWith("#PASSWORD=") Then
            Password = line.Substring(10) : Say("> PASSWORD SET")
        ElseIf line.StartsWith("SCR ") Then
            Say("> RUN " & line.Substring(4) & ": " & Script.Count & " LINES")
            For Each s In Script
                Say("> " & s)
            Next
        Else
            Script.Add(line) : Say("> SCRIPT " & line)
        End If
    End Sub

    Sub Node_frame(f As Byte())
        Dim nodeNo = f(3)
        If Not Nodes.ContainsKey(nodeNo) Then Say("& N" & vbLf) : Return
        Dim n = Nodes(nodeNo)
        Say("& S" & vbLf)
        Send(Asc("P"), 2, 0, nodeNo)
        If f(4) = 0 Then
            Programme_packet(n, f)
            Return
        End If
        Select Case f(5)
            Case 2 ' valve parameters, five bytes a valve
                For v = 1 To 4 : n.Params(v) = f.Skip(1 + 5 * v).Take(5).ToArray() : Next
            Case 5, 7 ' humidity parameters
                For v = 1 To 4 : n.HumParams(v) = f.Skip(1 + 5 * v).Take(3).ToArray() : Next
            Case 4 ' operating settings and time
                n.Settings = f.Skip(6).Take(16).ToArray()
                Set_time(n, f)
            Case 3
                Command(n, f)
        End Select
    End Sub

    Sub Command(n As Node, f As Byte())
        Dim v = f(7)
        Select Case f(6)
            Case 2 ' valve on for the duration given, in 2 s units
                If v >= 1 And v <= 4 Then Switch(n, v, (f(8) + f(9) * 256) * 2, 5)
                Valves(n)
            Case 3 ' valve off
                If v >= 1 And v <= 4 Then Switch(n, v, 0, 6)
                Valves(n)
            Case 4 ' humidity read
                Dim h = CInt(n.Humidity)
                Send(Asc("R"), 8, 0, n.No, 0, 0, 0, 4, h And 255, h >> 8)
            Case 6 : n.Dry = CInt(n.Humidity) ' calibration 00 %
            Case 7 : n.Wet = CInt(n.Humidity) ' calibration 100 %
            Case 8 : Status(n)
        End Select
    End Sub

    Sub Switch(n As Node, v As Integer, seconds As Integer, code As Integer)
        n.Code(v) = code
        If seconds > 0 Then
            n.Until(v) = n.Clock() + seconds : n.Started(v) = n.Clock() : n.Litres(v) = 0
        Else
            n.Until(v) = 0
        End If
        n.Changed(v) = True
    End Sub

    ''' <summary>
    ''' A programme packet: up to four steps of five bytes (duration*4 + valve, start, day and
    ''' every), in 2 s units. Packet 1 starts a new programme; bit 7 marks the last packet.
    ''' </summary>
    Sub Programme_packet(n As Node, f As Byte())
        Dim packet = f(5) And 63
        If packet = 1 Then n.NewSteps.Clear()
        For k = 0 To 3
            Dim j = 6 + 5 * k
            Dim code = f(j) + f(j + 1) * 256
            If code = &HFFFF Or f(j + 2) + f(j + 3) * 256 = &HFFFF Then Continue For ' an empty slot or a valve with no step
            n.NewSteps.Add(New Stepx With {.Valve = (code And 3) + 1, .Seconds = (code >> 2) * 2,
                           .Start = (f(j + 2) + f(j + 3) * 256) * 2, .Day = f(j + 4) And 15, .Every = f(j + 4) >> 4})
        Next
        If (f(5) And 128) > 0 Then
            n.Steps = New List(Of Stepx)(n.NewSteps)
            n.Master = (f(5) And 64) > 0
            Say("> NODE " & n.No & " PROGRAMME " & n.Steps.Count & " STEPS")
        End If
    End Sub

    ''' <summary>A time frame sets the node's clock; it answers its status, and its next runs when the flags ask (NEXTRFS).</summary>
    Sub Set_time(n As Node, f As Byte())
        n.Offset = (f(6) + f(7) * 256) * 2 - Date.Now.TimeOfDay.TotalSeconds
        Status(n)
        If (f(14) And 16) > 0 Then Next_runs(n)
    End Sub

    ''' <summary>Does the step run on the day that is the given number of days from today?</summary>
    Function Runs_on(s As Stepx, days As Integer) As Boolean
        If s.Every <= 1 Then Return True
        Return (Date.Today.AddDays(days).DayOfYear - s.Day + 400 * s.Every) Mod s.Every = 0
    End Function

    ''' <summary>Days ahead and start of the valve's next run, or (99, 0) when it has none.</summary>
    Function Next_run(n As Node, valve As Integer) As Tuple(Of Integer, Integer)
        Dim clock = n.Clock()
        For d = 0 To 15
            Dim first = n.Steps.Where(Function(s) (valve = 0 Or s.Valve = valve) And Runs_on(s, d) And (d > 0 Or s.Start > clock)).OrderBy(Function(s) s.Start).FirstOrDefault()
            If first IsNot Nothing Then Return Tuple.Create(d, first.Start)
        Next
        Return Tuple.Create(99, 0)
    End Function

    ''' <summary>Node status, answer mode 2: battery and flags, clock, neighbours, next run, version.</summary>
    Sub Status(n As Node)
        Dim clock = n.Clock()
        Dim word = n.Battery Or If(n.Reset, 8192, 0)
        n.Reset = False
        Dim nx = Next_run(n, 0)
        Dim nextTime = If(nx.Item1 = 0, nx.Item2 \ 2, 65535)
        Dim f(27) As Byte
        f(0) = Asc("R") : f(1) = 26 : f(3) = n.No
        Dim eighths = CInt(Math.Floor((clock - Math.Floor(clock)) * 8))
        f(4) = eighths >> 8 : f(5) = eighths And 255 : f(7) = 2
        f(8) = word And 255 : f(9) = word >> 8
        Dim half = CInt(Math.Floor(clock)) \ 2
        f(10) = half And 255 : f(11) = half >> 8
        Dim i = 12
        For Each nb In Near(n).Take(6)
            f(i) = nb.Item1 : f(i + 1) = nb.Item2 : i += 2
        Next
        f(24) = nextTime And 255 : f(25) = nextTime >> 8
        f(26) = 37
        Send(f)
    End Sub

    ''' <summary>Next run per valve, answer mode 3.</summary>
    Sub Next_runs(n As Node)
        Dim f(23) As Byte
        f(0) = Asc("R") : f(1) = 22 : f(3) = n.No : f(7) = 3
        For v = 1 To 4
            Dim nx = Next_run(n, v)
            Dim j = 12 + (v - 1) * 3
            f(j) = (nx.Item2 \ 2) And 255 : f(j + 1) = (nx.Item2 \ 2) >> 8 : f(j + 2) = nx.Item1
        Next
        Send(f)
    End Sub

    ''' <summary>Valve states, answer mode 1: status (128 added when unchanged), time left, litres.</summary>
    Sub Valves(n As Node)
        Dim f(27) As Byte
        f(0) = Asc("R") : f(1) = 26 : f(3) = n.No : f(7) = 1
        Valve_fields(n, f, 8)
        Send(f)
    End Sub

    Sub Valve_fields(n As Node, f As Byte(), at As Integer)
        Dim clock = n.Clock()
        For v = 1 To 4
            Dim j = at + (v - 1) * 5
            Dim running = n.Until(v) > clock
            Dim left = If(running, CInt(n.Until(v) - clock) \ 2, 0)
            ' Ten litres a minute while a valve runs.
            If running Then n.Litres(v) = CInt((clock - n.Started(v)) / 6)
            f(j) = n.Code(v) + If(n.Changed(v), 0, 128)
            f(j + 1) = left And 255 : f(j + 2) = left >> 8
            f(j + 3) = n.Litres(v) And 255 : f(j + 4) = n.Litres(v) >> 8
            n.Changed(v) = False
        Next
    End Sub

    ''' <summary>Neighbours by distance on the plan, with a signal that weakens with distance.</summary>
    Function Near(n As Node) As List(Of Tuple(Of Byte, Byte))
        Dim all = Nodes.Values.Where(Function(o) o.No <> n.No).Select(Function(o) Tuple.Create(o.No, Distance(n.X, n.Y, o.X, o.Y))).ToList()
        all.Add(Tuple.Create(1, Distance(n.X, n.Y, GateX, GateY)))
        Return all.OrderBy(Function(t) t.Item2).Select(Function(t) Tuple.Create(CByte(t.Item1), Signal(t.Item2))).ToList()
    End Function

    Function Signal(distance As Integer) As Byte
        Return CByte(Math.Min(120, 20 + distance \ 10))
    End Function

    Function Distance(x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer) As Integer
        Return CInt(Math.Sqrt((x1 - x2) ^ 2 + (y1 - y2) ^ 2))
    End Function

    ''' <summary>Net check: each node's neighbours (answer mode 0) and the gateway's own (Y).</summary>
    Sub Neighbours()
        For Each n In Nodes.Values
            Dim l As New List(Of Byte) From {Asc("R"), 0, 0, n.No, 0, CByte(n.Battery * 100 \ 125 \ 4), 0, 0}
            For Each nb In Near(n).Take(8)
                l.AddRange({0, nb.Item1, nb.Item2})
            Next
            l(1) = l.Count - 2 : Send(l.ToArray())
        Next
        Dim y As New List(Of Byte) From {Asc("Y"), 0}
        For Each n In Nodes.Values.OrderBy(Function(o) Distance(o.X, o.Y, GateX, GateY)).Take(8)
            y.AddRange({0, n.No, Signal(Distance(n.X, n.Y, GateX, GateY))})
        Next
        y(1) = y.Count - 2 : Send(y.ToArray())
    End Sub

    ''' <summary>On a poll: valves that switched, humidity of sensor nodes, the net check.</summary>
    Sub Report()
        Polls += 1
        For Each n In Nodes.Values
            ' Valves that switched at once; running ones every 5 s, so their time left counts down.
            If n.Changed.Any(Function(c) c) Or (Polls Mod 5 = 0 And n.Until.Any(Function(u) u > n.Clock())) Then Valves(n)
        Next
        If Polls Mod 10 = 0 Then
            Dim g As New List(Of Byte) From {Asc("g"), 0}
            For Each n In Nodes.Values.Where(Function(o) o.Sensor)
                Dim h = CInt(n.Humidity)
                Send(Asc("R"), 8, 0, n.No, 0, 0, 0, 6, h And 255, h >> 8)
                g.AddRange({n.No, CByte(h)})
            Next
            If g.Count > 2 Then g.Add(0) : g(1) = g.Count - 2 : Send(g.ToArray())
        End If
        If NetCheck And Polls Mod 5 = 0 Then Neighbours()
    End Sub

    ''' <summary>
    ''' The nodes run the programme they hold on their own clocks; a step that starts or a valve
    ''' that stops is reported as the node's record (f), which the program logs.
    ''' </summary>
    Sub Run_programmes()
        For Each n In Nodes.Values
            Dim clock = n.Clock()
            Dim record = False
            For Each s In n.Steps
                Dim key = Date.Today.DayOfYear * 86400 + s.Start
                If Runs_on(s, 0) AndAlso clock >= s.Start AndAlso clock < s.Start + 5 AndAlso n.LastRun(s.Valve) <> key Then
                    n.LastRun(s.Valve) = key : Switch(n, s.Valve, s.Seconds, 1) : record = True
                End If
            Next
            For v = 1 To 4
                If n.Until(v) > 0 And n.Until(v) <= clock Then Switch(n, v, 0, 2) : record = True
            Next
            ' Humidity rises while a valve waters and falls slowly otherwise.
            n.Humidity = Math.Max(5, Math.Min(95, n.Humidity + If(n.Until.Any(Function(u) u > clock), 0.002, -0.0002)))
            If record Then
                Dim f(33) As Byte
                f(0) = Asc("f") : f(1) = Date.Today.Day
                Dim half = CInt(clock) \ 2
                f(2) = half And 255 : f(3) = half >> 8 : f(7) = n.No
                Valve_fields(n, f, 12)
                f(32) = 1
                Send(f)
                Valves(n) ' the same states again, now as old news, for the map's colours
            End If
        Next
    End Sub

    Sub Say(text As String)
        If Not text.EndsWith(vbLf) Then text &= vbLf
        Dim b = Encoding.ASCII.GetBytes(text)
        Port.Write(b, 0, b.Length)
        Console.WriteLine("-> " & text.TrimEnd())
    End Sub

    Sub Send(ParamArray f As Byte())
        Port.Write(f, 0, f.Length)
        Console.WriteLine("-> " & BitConverter.ToString(f).Replace("-", " "))
    End Sub
End Module
