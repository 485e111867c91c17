Public Class StartTests
    Public Const Ini As String =
"Par2 = 3
Par3 = 10
Par4 = 12
Par5 = 10
Par6 = 20
Par7 = 20
Par8 = 60
Par9 = 10
Par10 = 20
Par20 = 30
Node = N=002 X=0100 Y=0120 S=0
Node = N=003 X=0300 Y=0140 S=0
Vane = V=001 X=0060 Y=0200 N=021 I=000 A=000 P=000 T=000 H=000 S=000 W=00 D=first
Vane = V=002 X=0160 Y=0220 N=022 I=000 A=000 P=000 T=000 H=000 S=000 W=00 D=second
Vane = V=003 X=0260 Y=0240 N=031 I=000 A=000 P=000 T=000 H=000 S=000 W=00 D=master
"

    <Fact>
    Public Sub Start_reads_the_ini_draws_the_plan_opens_the_port_and_polls()
        ' Valve 4 sits on the gate, node 1, which has no info label.
        Using rig As New Rig("Porta = COM1" & vbLf & Ini & "Vane = V=004 X=0360 Y=0200 N=011 I=000 A=000 P=000 T=000 H=000 S=000 W=00 D=gate" & vbLf)
            Assert.Equal("WiFi-Drip 3710   (Telmetra.prg)  (COM1)", rig.Form.Text)
            Assert.Equal("12", rig.Form.Settings_panel.Controls("Par4").Text)
            Assert.Equal("60", rig.Form.Settings_panel.Controls("Par8").Text)
            Assert.Equal(New Point(100, 120), rig.Plan("Node2").Location)
            Assert.Equal(New Point(300, 140), rig.Plan("Node3").Location)
            Assert.Equal(New Point(160, 220), rig.Plan("2").Location)
            Assert.Equal("1", rig.Plan("1").Text)
            Assert.Equal("MV", rig.Plan("3").Text)
            Assert.True(rig.Plan("4").Visible)
            Assert.True(TelmeTra.GlobalVariables.SerialPort1.IsOpen)
            Assert.Equal(115200, TelmeTra.GlobalVariables.SerialPort1.BaudRate)
            rig.Must({&H25, 4, &H5A, &H55, 0, 0}, 12)
        End Using
    End Sub
End Class
