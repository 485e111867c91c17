''' <summary>
''' The jobs that go over the serial line, with the test playing the gateway on the pair's other
''' end: the frames Form1 sends, and what it shows and logs from the frames it reads.
''' </summary>
Public Class LineTests
    ''' <summary>
    ''' Each rig starts from StartTests' installation with a Porta line put in front of it.
    ''' </summary>
    Const Ini As String = "Porta = COM1" & vbLf & StartTests.Ini
    ''' <summary>
    ''' Group 1 runs valve 1 for 10.00 and then valve 2 for 05.00 minutes, which reach node 2 as 600
    ''' s and 300 s; group 2 runs valve 3 for 02.00 minutes.
    ''' </summary>
    Const Prg As String =
"Prog = 1  G 1  T 06:00  D 100  E 1  W 1    
Prog = 2  G 2  T 07:00  D 100  E 1  W 1    
Group = 001 M=001 P=100 S=1/10.00 2/05.00
Group = 002 M=001 P=100 S=3/02.00
"

    ''' <summary>
    ''' Reads a named box on the programme-sending panel, trimmed, so a test can wait for it to
    ''' change as each node acks.
    ''' </summary>
    Private Shared Function Box(rig As Rig, name As String) As String
        Return rig.Form.Send_progarm_panel.Controls(name).Text.Trim()
    End Function

    <Fact>
    Public Sub Send_programme_fills_the_panel_from_the_acks_and_closes_then_resends_all()
        ' Valve 4 is parked on node 2 with valve digit 0: the node gets no step for it.
        Using rig As New Rig(Ini & "Vane = V=004 X=0200 Y=0300 N=020 I=000 A=000 P=000 T=000 H=000 S=000 W=00 D=parked" & vbLf, Prg.Replace("S=3/02.00", "S=3/02.00 4/05.00"))
            ' Nodes 2 and 3 each report a status before the send, so both are sent to.
            rig.Status(2) : rig.Status(3) : rig.Pump(1)
            Rig.Click(rig.Form.Send_programm_MenuItem)
            Assert.True(rig.Form.Send_progarm_panel.Visible)
            Assert.Equal({"2", "4", "0", "0"}, {Box(rig, "A1"), Box(rig, "B1"), Box(rig, "C1"), Box(rig, "D1")})
            Assert.Equal("3", Box(rig, "A2"))
            ' Node 2: valve 1 for 600 s at 06:00:10, valve 2 for 300 s after it, fillers for 3 and 4.
            rig.Must({3, 24, 0, 2, 0, &H81, &HB0, 4, &H35, &H2A, &H11, &H59, 2, &H66, &H2B, &H11, 255, 255, 255, 255, 0, 255, 255, 255, 255, 0}, 9)
            ' Step 1 reads &H04B0 = 1200: 1200 And 3 = 0 gives valve 1, and 1200 >> 2 = 300 units
            ' of 2 s gives 600 s. Its start &H2A35 = 10805 units gives 21610 s, or 06:00:10.
            rig.Ack(2)
            Assert.True(rig.Pump(2, Function() Box(rig, "D1") = "4"))
            Assert.Equal("4", Box(rig, "C1"))
            ' Node 3 carries the master valve: last packet 128 + master 64.
            rig.Must({3, 24, 0, 3, 0, &HC1}, 9)
            rig.Ack(3)
            ' The panel closes once the last node with steps has acked.
            Assert.True(rig.Pump(9, Function() Not rig.Form.Send_progarm_panel.Visible))
            ' Node 3 falls silent: the settings then go to node 2 alone, and its ack ends the run.
            CType(rig.Field("Node_ComTimeout"), Short())(3) = 0
            Rig.Click(rig.Form.ΡΥΘΜΙΣΕΙΣΕΓΚΑΤΑΣΤΑΣΗΣToolStripMenuItem)
            Rig.Click(rig.Form.Parameter_send_Button)
            rig.Must({3, 24, 0, 2, 2, 4}, 9)
            rig.Ack(2)
            Assert.True(rig.Pump(9, Function() Not rig.Form.Send_progarm_panel.Visible))
            ' Clearing what was received makes the resend show up as new bytes, not as the copy
            ' already seen.
            rig.Received.Clear()
            rig.Form.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem.PerformClick()
            rig.Must({3, 24, 0, 2, 0, &H81}, 9)
        End Using
    End Sub

    <Fact>
    Public Sub Programme_packets_split_in_fours_and_are_resent_when_the_gateway_did_not_send()
        ' The programme runs every 2 days on day 3, with five one-minute steps that alternate
        ' between valves 1 and 2, all on node 2.
        Using rig As New Rig(Ini, "Prog = 1  G 1  T 06:00  D 100  E 2  W 3    " & vbLf & "Group = 001 M=002 P=100 S=1/1.00 2/1.00 1/1.00 2/1.00 1/1.00" & vbLf)
            rig.Status(2) : rig.Pump(1)
            Rig.Click(rig.Form.Send_programm_MenuItem)
            ' Five steps and two fillers: packet 1 holds four (every 2, day 3: &H23) ...
            rig.Must({3, 24, 0, 2, 0, 1, &H78, 0}, 9)
            ' The day and every byte is the fifth byte of the first step, at 6 + 4 = 10. Step 1's
            ' code is &H78 = 120, which gives valve (120 And 3) + 1 = 1 and (120 >> 2) × 2 = 60 s.
            Assert.Equal(&H23, rig.Received(rig.IndexOf({3, 24, 0, 2, 0, 1}) + 10))
            rig.SendText("& N" & vbLf)
            ' Without this, the Must below could be matched by the first copy of packet 1.
            rig.Received.Clear()
            ' ... and goes again when the gateway says it did not send it.
            rig.Must({3, 24, 0, 2, 0, 1, &H78, 0}, 9)
            ' After the ack comes &H82, which is bit 7 for the last packet plus packet number 2.
            ' It carries the fifth step and the fillers.
            rig.Ack(2)
            rig.Must({3, 24, 0, 2, 0, &H82}, 9)
        End Using
    End Sub

    <Fact>
    Public Sub Settings_go_to_each_live_node_and_email_texts_to_the_main_node()
        Using rig As New Rig(Ini)
            rig.Status(2) : rig.Status(3) : rig.Pump(1)
            rig.Form.ΡΥΘΜΙΣΕΙΣΕΓΚΑΤΑΣΤΑΣΗΣToolStripMenuItem.PerformClick()
            Assert.True(rig.Form.Settings_panel.Visible)
            rig.Form.Settings_panel.Controls("Par21").Text = "farm"
            rig.Form.Settings_panel.Controls("Par25").Text = "a@b.gr"
            ' Par21 goes out in slot 65 and Par25 in slot 69, which the stub gateway takes as the
            ' SSID and the test-mail recipient. A length byte of 29 makes a 31-byte frame, since
            ' the stub adds 2.
            Rig.Click(rig.Form.Email_parameters_send_Button)
            rig.Must({19, 29, 65, AscW("f"), AscW("a"), AscW("r"), AscW("m"), 0})
            rig.Must({19, 29, 69, AscW("a"), AscW("@")})
            ' The stub reads bytes 3 and 4 of a 24-length type 20 frame as the e-mail port, low
            ' byte first, so 30 + 0 × 256 = 30.
            rig.Must({20, 24, 0, 30, 0})
            Rig.Click(rig.Form.Settings_panel_exit)
            Assert.False(rig.Form.Settings_panel.Visible)
            Rig.Click(rig.Form.ΡΥΘΜΙΣΕΙΣΕΓΚΑΤΑΣΤΑΣΗΣToolStripMenuItem)
            Rig.Click(rig.Form.Parameter_send_Button)
            Assert.False(rig.Form.Settings_panel.Visible)
            ' Time, flow settings 20/20, 100 %, options, day, NEXTRFS, 10/2 and 12/2, master node 3 valve 1.
            rig.Must({3, 24, 0, 2, 2, 4}, 9)
            Dim at = rig.IndexOf({3, 24, 0, 2, 2, 4})
            ' At at + 14 the 16 is the flag bit that the stub's Set_time tests (f(14) And 16)
            ' before it answers with the next runs.
            Assert.Equal({20, 20, 100}, rig.Received.Skip(at + 8).Take(3).Select(Function(b) CInt(b)))
            Assert.Equal({16, 0, 5, 6, 3, 1}, rig.Received.Skip(at + 14).Take(6).Select(Function(b) CInt(b)))
            rig.Ack(2)
            ' Node 3 gets its settings only after node 2's ack has marked row 1 OK.
            Assert.True(rig.Pump(2, Function() Box(rig, "C1") = "OK"))
            rig.Must({3, 24, 0, 3, 2, 4}, 15)
            rig.Ack(3)
            Assert.True(rig.Pump(9, Function() Not rig.Form.Send_progarm_panel.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub Net_check_draws_the_links_and_the_wifi_buttons_and_test_mode_show_on_the_line()
        Using rig As New Rig(Ini)
            Rig.Click(rig.Form.Net_test_MenuItem)
            Assert.True(rig.Form.Net_Panel.Visible)
            Rig.Click(rig.Form.Start_Check_net)
            ' The stub starts the net check on byte 5 = 1 and stops it on 0, as the Stop click
            ' below sends.
            rig.Must({10, 4, 255, 255, 32, 1}, 9)
            rig.Node_says("R"c, 2, 0, 0, 0, 0, 0, 3, 45, 0, 1, 35)
            ' This is the gateway's own neighbour frame: one triple of 0, node 2 and signal 30, so
            ' the length byte is 3.
            rig.Send(AscW("Y"), 3, 0, 2, 30)
            Assert.True(rig.Pump(15, Function() rig.Form.ColorPanel.Visible))
            Rig.Click(rig.Form.Stop_Check_net)
            rig.Must({10, 4, 255, 255, 32, 0}, 9)
            Rig.Click(rig.Form.Clear_net)
            Assert.False(rig.Form.ColorPanel.Visible)
            rig.Form.Test_Mode_CheckBox.Checked = True
            Rig.Click(rig.Form.Wifi4_button)
            ' In Test Mode the outgoing frame is echoed as hex: 21 is 15, so the echo reads 15 03
            ' 04. The stub answers this button with WiFi STATUS.
            rig.Must({21, 3, 4})
            Assert.Contains("15 03 04", rig.Form.RichTextBox2.Text)
            rig.SendText("> WiFi STATUS: connected" & vbLf)
            ' R is &H52 in hex and the length is 8, so the echoed reply of node 3 starts 52 08 00
            ' 03.
            rig.Node_says("R"c, 3, 0, 0, 0, 6, 55, 0)
            Assert.True(rig.Pump(3, Function() rig.Form.RichTextBox2.Text.Contains("52 08 00 03")))
            Assert.Contains("> WiFi STATUS: connected", rig.Log("email_Log"))
            rig.Received.Clear()
            ' Leaving the panel sends the same stop frame again, even though the check was already
            ' stopped.
            Rig.Click(rig.Form.NetExitButton)
            rig.Must({10, 4, 255, 255, 32, 0}, 9)
        End Using
    End Sub

    <Fact>
    Public Sub Valve_table_sends_valve_then_humidity_settings_and_the_descriptions()
        Using rig As New Rig(Ini)
            rig.Status(2) : rig.Pump(1)
            ' The handler is set up before the menu click that shows formT, so it can fill the
            ' grid and press Send.
            Rig.OnForm("formT", Sub(f)
                                    Dim t = DirectCast(f, TelmeTra.formT)
                                    t.DGV_Vanes.Rows(0).Cells(2).Value = "300"
                                    t.DGV_Vanes.Rows(0).Cells(3).Value = "500"
                                    t.DGV_Vanes.Rows(0).Cells(4).Value = "1000"
                                    Rig.Click(t.Send_values_Button)
                                End Sub)
            Rig.Click(rig.Form.Set_Nodes_Vanes_MenuItem)
            ' Valve 1: high bits &H35, then 300, 500 and 1000 low bytes; valve 2: Maxflow 0 goes as 500.
            rig.Must({3, 24, 0, 2, 2, 2, &H35, &H2C, &HF4, &HE8, 0, 4, 0, &HF4, 0, 0}, 9)
            ' &H35 packs the high bits of the three values in two-bit fields: 300 and 500 have 1
            ' each and 1000 has 3, so 1 + 1 × 4 + 3 × 16 = 53. The low bytes are &H2C, &HF4 and
            ' &HE8.
            rig.Ack(2)
            ' Then the humidity parameters, type 7 for a node without a sensor.
            rig.Must({3, 24, 0, 2, 2, 7}, 15)
            rig.Ack(2)
            Assert.True(rig.Pump(9, Function() Not rig.Form.Send_progarm_panel.Visible))
            Rig.OnForm("formT", Sub(f) Rig.Click(DirectCast(f, TelmeTra.formT).Send_descr_Button))
            ' Each description frame carries its slot, the node and valve digits, and then the
            ' text. Slot 1 is node 2 valve 1, named first #1, and slot 3 is node 3 valve 1.
            Rig.Click(rig.Form.Set_Nodes_Vanes_MenuItem)
            rig.Must({20, 28, 1, 2, 1, AscW("f"), AscW("i"), AscW("r"), AscW("s"), AscW("t"), 32, AscW("#"), AscW("1")})
            rig.Must({20, 28, 3, 3, 1, AscW("m")})
        End Using
    End Sub

    <Fact>
    Public Sub Valve_and_node_commands_from_the_map()
        Using rig As New Rig(Ini)
            Rig.Raise(rig.Plan("1"), "OnClick", Rig.Mouse(MouseButtons.Right))
            Assert.True(rig.Form.Vane_control_Panel.Visible)
            rig.Form.VCP_Vave_on_time.Text = "60"
            ' The stub doubles the duration bytes, so 60 s goes out as 30.
            Rig.Click(rig.Form.VCP_Vave_on)
            ' Valve 1 of node 2 on for 30 x 2 s.
            rig.Must({3, 24, 0, 2, 2, 3, 2, 1, 30, 0}, 9)
            ' An empty time box goes out as 0.
            Rig.Raise(rig.Plan("1"), "OnClick", Rig.Mouse(MouseButtons.Right))
            rig.Form.VCP_Vave_on_time.Text = ""
            Rig.Click(rig.Form.VCP_Vave_on)
            rig.Must({3, 24, 0, 2, 2, 3, 2, 1, 0, 0}, 9)
            Rig.Raise(rig.Plan("1"), "OnClick", Rig.Mouse(MouseButtons.Right))
            Rig.Click(rig.Form.VCP_Vave_off)
            rig.Must({3, 24, 0, 2, 2, 3, 3, 1}, 9)
            rig.Form.Test_Mode_CheckBox.Checked = True
            Rig.Raise(rig.Plan("Node2"), "OnMouseDown", Rig.Mouse(MouseButtons.Right))
            ' Command 8 makes the stub answer with a status. The length byte 6 gives an 8-byte
            ' frame, and its last byte is the 00 seen in the echo.
            rig.Must({3, 6, 0, 2, 2, 3, 8}, 9)
            ' Test Mode shows the whole frame that went out, its command byte included.
            Assert.Contains("03 06 00 02 02 03 08 00 " & vbLf, rig.Form.RichTextBox2.Text.Replace(vbCr, ""))
            rig.Form.Set_Hum_Sensor.Checked = True
            Rig.Raise(rig.Plan("Node2"), "OnMouseDown", Rig.Mouse(MouseButtons.Right))
            Assert.True(rig.Form.Hum_Set_Panel.Visible)
            Rig.Click(rig.Form.Do_measr)
            rig.Must({3, 6, 0, 2, 2, 3, 4}, 9)
            ' This is a mode-4 reply with humidity 57, the low byte first.
            rig.Node_says("R"c, 2, 0, 0, 0, 4, 57, 0)
            Assert.True(rig.Pump(2, Function() rig.Form.Hum_value.Text = "57"))
            ' The low and high buttons send commands 6 and 7, which the stub takes as the 00 % and
            ' 100 % calibration.
            Rig.Click(rig.Form.HumidityLowButton)
            rig.Must({3, 6, 0, 2, 2, 3, 6}, 9)
            Rig.Click(rig.Form.HumidityHighButton)
            rig.Must({3, 6, 0, 2, 2, 3, 7}, 9)
            Rig.Click(rig.Form.Hum_exit)
            Assert.False(rig.Form.Hum_Set_Panel.Visible)
            rig.Must({3, 6, 0, 2, 2, 3, 5}, 9)
            Rig.Raise(rig.Plan("Node3"), "OnMouseDown", Rig.Mouse(MouseButtons.Middle))
            ' Node 3 is asked for its time, with the next runs (NEXTRFS).
            rig.Must({3, 24, 0, 3, 2, 4}, 15)
            Assert.Equal(16, rig.Received(rig.IndexOf({3, 24, 0, 3, 2, 4}) + 14))
        End Using
    End Sub

    <Fact>
    Public Sub Node_reports_show_on_the_map_and_go_to_the_logs()
        Using rig As New Rig(Ini)
            ' A node whose clock is 100 s off, just reset: logged, and sent the time.
            rig.Status(2, 372, CInt(Date.Now.TimeOfDay.TotalSeconds) + 100, 8192)
            rig.Must({3, 24, 0, 2, 2, 4}, 12)
            Assert.Contains("Node 2 Time adjust", rig.Log("NodeLog"))
            Assert.Contains("Node 2 CPU RESET", rig.Log("NodeLog"))
            Assert.Equal("3.72", rig.Plan("Ninfo2").Text)
            ' Valve 1 (slot 1 of node 2) switched on: 2 minutes left, 12 litres; slots 3 and 4 are empty.
            rig.Node_says("R"c, 2, 0, 0, 0, 1, 5, 60, 0, 12, 0, 128, 0, 0, 0, 0, 128, 0, 0, 0, 0, 128, 0, 0, 0, 0)
            Assert.True(rig.Pump(2, Function() rig.Plan("1").BackColor = Color.Coral))
            Assert.Equal("02:00", CType(rig.Field("VaneDurLabels"), Label())(1).Text)
            Assert.Equal("12", CType(rig.Field("Vlit"), Label())(1).Text)
            Assert.Contains("|  1", rig.Log("VaneLog").Replace("| 1", "|  1"))
            ' Next run of valve 2 (slot 2): tomorrow 07:00; valve 1 has none. Each gets its line.
            rig.Form.List_next_Vane.Checked = True
            rig.Node_says("R"c, 2, 0, 0, 0, 3, 0, 0, 0, 0, 0, 0, 99, &H38, &H31, 1, 0, 0, 99, 0, 0, 99)
            Assert.True(rig.Pump(2, Function() CType(rig.Field("VaneNextLabels"), Label())(2).Text.Contains("07:00")))
            Assert.Matches("> Next for Vane 1 = --- --:--\n> Next for Vane 2 =  1\+ +07:00:00\n", rig.Form.RichTextBox2.Text.Replace(vbCr, ""))
            rig.Form.Show_humidity.Checked = True
            ' The gate has no info label to show its humidity on.
            rig.Node_says("R"c, 1, 0, 0, 0, 6, 40, 0)
            rig.Node_says("R"c, 2, 0, 0, 0, 6, 55, 0)
            Assert.True(rig.Pump(2, Function() rig.Plan("Ninfo2").Text = "55%"))
            ' The g frame holds pairs of node and humidity ended by 0, so node 2 at 55 % gives a
            ' length of 3.
            rig.Send(AscW("g"), 3, 2, 55, 0)
            rig.SendText("> mail sent" & vbLf)
            rig.SendText(": text" & vbLf)
            Assert.True(rig.Pump(3, Function() rig.Form.RichTextBox2.Text.Contains(": text")))
            Assert.Contains("2= 55%", rig.Log("HumLog"))
            ' Stored records: a valve record (f) of node 3 and a humidity record (h), 34 bytes each.
            Dim rec(33) As Byte
            ' The record is for day 14 at &H3138, which is 07:00:00, for node 3. Slot 1 has code
            ' 1, the stub's code for a programme start.
            rec(0) = AscW("f") : rec(1) = 14 : rec(2) = &H38 : rec(3) = &H31 : rec(7) = 3 : rec(12) = 1 : rec(13) = 60 : rec(32) = 5
            rig.Send(rec)
            Assert.True(rig.Pump(2, Function() rig.Form.Stored_Records_textbox.Visible And rig.Form.Stored_Records_textbox.Text = "4"))
            Assert.Contains("14-" & Date.Today.ToString("MM") & " 07:00:00 | MV |", rig.Log("VaneLog"))
            rec = New Byte(33) {}
            ' The humidity record has the same day and time, with node 2 at 61 %.
            rec(0) = AscW("h") : rec(1) = 14 : rec(2) = &H38 : rec(3) = &H31 : rec(4) = 2 : rec(5) = 61 : rec(32) = 2
            rig.Send(rec)
            Assert.True(rig.Pump(2, Function() rig.Log("HumLog").Contains("07:00:00% |  2= 61% |")))
            Assert.Contains("> mail sent", rig.Log("email_Log"))
        End Using
    End Sub

    <Fact>
    Public Sub Timer_broadcasts_the_time_notes_the_start_logs_nodes_and_times_out_links()
        Using rig As New Rig(Ini)
            rig.Status(2) : rig.Status(3)
            ' This is the time broadcast that the timer sends, with node bytes 255, 254. Byte 14
            ' carries the same 16 flag that asks for next runs.
            rig.Must({2, 24, 255, 254, 0, 1}, 17)
            Assert.Equal(16, rig.Received(rig.IndexOf({2, 24, 255, 254, 0, 1}) + 14))
            ' Setting the private start_delay to 118 by reflection brings the start note into
            ' NodeLog within a few pumps.
            rig.Form.GetType().GetField("start_delay", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(rig.Form, CByte(118))
            Assert.True(rig.Pump(4, Function() rig.Log("NodeLog").Contains("WiFi Drip program start")))
            CType(rig.Field("Node_Log_timeout"), Short())(3) = 3600
            Assert.True(rig.Pump(3, Function() rig.Log("NodeLog").Contains(" | 3 | ")))
            ' With node 2's ComTimeout at 1, the node turns SkyBlue on the map within three pumps.
            CType(rig.Field("Node_ComTimeout"), Short())(2) = 1
            Assert.True(rig.Pump(3, Function() rig.Plan("Node2").BackColor = Color.SkyBlue))
        End Using
    End Sub
End Class
