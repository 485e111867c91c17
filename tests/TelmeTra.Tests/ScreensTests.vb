Imports System.IO.Ports

''' <summary>The WiFi set-up screen, the hex terminal and the port dialog, opened from the main window.</summary>
Public Class ScreensTests
    Const Ini As String = "Porta = COM1" & vbLf & StartTests.Ini

    Private Shared Function Text(rig As Rig) As String
        Return System.Text.Encoding.ASCII.GetString(rig.Received.ToArray())
    End Function

    <Fact>
    Public Sub WiFi_setup_enables_sends_the_settings_and_script_and_keeps_the_script_file()
        Using rig As New Rig(Ini)
            Directory.CreateDirectory(Path.Combine(rig.Folder, "scripts"))
            Dim seen As New List(Of String)
            Rig.OnForm("WiFi_Setup", Sub(f)
                                         Dim w = DirectCast(f, TelmeTra.WiFi_Setup)
                                         seen.Add(rig.Form.Timer2.Enabled & " " & w.WiFi_SSID.Enabled & " " & w.Button2.Visible)
                                         Rig.Click(w.Button3)
                                         Rig.Click(w.Button2)
                                         seen.Add(w.WiFi_SSID.Enabled & " " & w.WiFi_File.Enabled)
                                         seen.Add(String.Join(",", w.WiFi_WriteGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value)))
                                         w.WiFi_SSID.Text = "farm"
                                         w.WiFi_Password.Text = "pw"
                                         w.WiFi_IP.Text = "10.0.0.9"
                                         w.WiFi_WriteGrid.Rows(1).Cells(0).Value = "PORT=80"
                                         Rig.Answer(DialogResult.OK)
                                         Rig.Click(w.WiFi_Send)
                                         Rig.Click(w.WiFi_File)
                                         w.File_Save_txt.Text = "SSID=farm" & vbCrLf & "QUIT"
                                         Rig.Click(w.File_Save)
                                         w.File_Save_txt.Text = ""
                                         Rig.Click(w.FileLoad)
                                         seen.Add(w.File_Save_txt.Text & "|" & w.FileName_label.Text)
                                         f.Close()
                                     End Sub)
            Rig.Click(rig.Form.WiFiToolStripMenuItem)
            rig.Pump(0.5)
            Assert.Equal({"False False False", "True True", "SERVER,,QUIT,DIR,SCRIPT,END", "SSID=farm" & vbCrLf & "QUIT|scripts\WIFI.SCR"}, seen)
            Assert.Contains("SSID=farm" & vbCr & "#PASSWORD=pw" & vbCr & "10.0.0.9" & vbCr & "SERVER" & vbCr & "PORT=80" & vbCr & "QUIT" & vbCr & "DIR" & vbCr & "SCRIPT" & vbCr & "END" & vbCr & "SCR WIFI.SCR" & vbCr, Text(rig))
            Assert.Equal("SSID=farm" & vbCrLf & "QUIT", File.ReadAllText(Path.Combine(rig.Folder, "scripts", "WIFI.SCR")))
            Assert.True(rig.Form.Timer2.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Hex_terminal_sends_its_lines_and_text_shows_what_comes_in_and_keeps_its_lines()
        Using rig As New Rig(Ini)
            File.WriteAllText(Path.Combine(rig.Folder, "Testdata.txt"), "25 04 5A 55 00 00" & vbCrLf & "0A 04 FF FF 20 01" & vbCrLf)
            Dim seen As New List(Of String)
            Rig.OnForm("HEXTERM", Sub(f)
                                      Dim h = DirectCast(f, TelmeTra.HEXTERM)
                                      seen.Add(rig.Form.Timer1.Enabled & " " & rig.Form.Timer2.Enabled & " " & h.Controls("textb2").Text)
                                      rig.Received.Clear()
                                      Rig.Click(h.Controls("Butt2"))
                                      rig.Send(&H52, 2, 0, 7)
                                      rig.Pump(2, Function() h.RichTextBox1.Text.Contains("52 02 00 07"))
                                      h.txt_COM_Send.Text = "hello"
                                      Rig.Click(h.SendCOM)
                                      rig.Pump(0.3)
                                      seen.Add(BitConverter.ToString(rig.Received.ToArray()))
                                      seen.Add(h.RichTextBox1.Text.Replace(vbCr, "").Replace(vbLf, "|"))
                                      h.DataGridView1.Rows.Add("x")
                                      Rig.Click(h.Button2)
                                      seen.Add(h.DataGridView1.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow).ToString())
                                      h.Controls("textb3").Text = "01 02"
                                      Rig.Click(h.SaveToolStripMenuItem)
                                      h.Controls("textb3").Text = ""
                                      Rig.Click(h.LoadToolStripMenuItem)
                                      seen.Add(h.Controls("textb3").Text)
                                      h.Width = 1500
                                      seen.Add(h.RichTextBox1.Width & " " & h.Box_COM_Send_Data.Left & " " & h.Group_Internet.Left & " " & (h.Group_Internet.Right < h.Box_COM_Send_Data.Left))
                                      h.Controls("textb4").Text = "AA"
                                      f.Close()
                                  End Sub)
            Rig.Click(rig.Form.HEXTERMToolStripMenuItem)
            Assert.Equal({"False False 0A 04 FF FF 20 01", "0A-04-FF-FF-20-01-48-45-4C-4C-4F", "0A 04 FF FF 20 01|52 02 00 07 |", "0", "01 02", "909 1070 740 True"}, seen)
            Assert.Equal({"25 04 5A 55 00 00", "0A 04 FF FF 20 01", "01 02", "AA"}, File.ReadAllLines(Path.Combine(rig.Folder, "Testdata.txt")).Take(4))
            ' A second opening sends and keeps what its own lines hold.
            Rig.OnForm("HEXTERM", Sub(f)
                                      ' A line with a typo shows a message and sends nothing.
                                      f.Controls("textb8").Text = "15 0G"
                                      Rig.Answer(DialogResult.OK)
                                      Rig.Click(f.Controls("Butt8"))
                                      f.Controls("textb7").Text = "15 01 04"
                                      rig.Received.Clear()
                                      Rig.Click(f.Controls("Butt7"))
                                      rig.Pump(0.3)
                                      seen.Add(BitConverter.ToString(rig.Received.ToArray()))
                                      f.Close()
                                  End Sub)
            Rig.Click(rig.Form.HEXTERMToolStripMenuItem)
            Assert.Equal("15-01-04", seen.Last())
            Assert.Equal("15 01 04", File.ReadAllLines(Path.Combine(rig.Folder, "Testdata.txt"))(6))
            Assert.True(rig.Form.Timer1.Enabled And rig.Form.Timer2.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Port_dialog_lists_ports_cancel_keeps_the_port_ok_reopens_the_chosen_one()
        Using rig As New Rig(Ini)
            Dim usb = Path.Combine(rig.Folder, "USB")
            Using pair = Rig.Pair("/dev/ttyUSB42", usb)
                Dim lists As New List(Of String)
                Rig.OnForm("ComPort", Sub(f)
                                          Dim c = DirectCast(f, TelmeTra.ComPort)
                                          lists.Add(String.Join(",", c.CombPort.Items.Cast(Of String)()))
                                          Rig.Click(c.Cancel_Button)
                                      End Sub)
                Rig.Click(rig.Form.Set_Com_Port)
                Assert.Contains("/dev/ttyUSB42", lists(0))
                Assert.EndsWith("COM1", TelmeTra.GlobalVariables.SerialPort1.PortName)
                Assert.True(TelmeTra.GlobalVariables.SerialPort1.IsOpen)
                Rig.OnForm("ComPort", Sub(f)
                                          Dim c = DirectCast(f, TelmeTra.ComPort)
                                          Rig.Click(c.Refresh_Button)
                                          c.CombPort.SelectedItem = "/dev/ttyUSB42"
                                          Rig.Click(c.OKButton)
                                      End Sub)
                Rig.Click(rig.Form.Set_Com_Port)
                Assert.Equal("/dev/ttyUSB42", TelmeTra.GlobalVariables.SerialPort1.PortName)
                Using other As New SerialPort(usb, 19200) With {.ReadTimeout = 8000}
                    other.Open()
                    Dim poll(5) As Byte
                    Assert.True(rig.Pump(10, Function() other.BytesToRead >= 6))
                    other.Read(poll, 0, 6)
                    Assert.Equal({&H25, 4, &H5A, &H55, 0, 0}, poll)
                End Using
                rig.Form.Close()
                pair.Kill()
            End Using
        End Using
    End Sub
End Class
