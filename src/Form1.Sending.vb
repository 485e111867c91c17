' Sends configuration frames to numbered nodes over the serial port and shows each send run as a
' grid of boxes; it also handles the network and position panels, picture clicks and saving
' programs. A run starts in Init_param_Send_Scheduler, which builds the grid and sets Send_mode.
' Send_parameters_Scheduler is then called repeatedly and sends one node's frame per call.
' Last_vane_par_Send marks Last_Dest as in flight (state 2), and Send_vane_par_Ack returns a node
' to state 1 with "OK". The run ends when every node is acknowledged (Send_mode 9) or when
' Send_exit cancels it (Send_mode 0). Every frame builder clears and fills the shared TXbuff,
' whose byte 1 sets how many bytes sent_TXbuff writes; the box arrays boxA to boxD are indexed by
' node number and shared by the grid builders, the scheduler and remove_Node_boxes.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Starts a send run for mode parsel, whose values 2, 3 and 4 match the cases of
    ''' Send_Vane_param. It lays out a heading row plus one row per node whose Node_ComTimeout is
    ''' above zero, marks those nodes with Node_state 1 and the rest with 0, and sets Send_mode so
    ''' the scheduler begins. With no such node the panel is hidden and Send_mode is 0.
    ''' </summary>
    Private Sub Init_param_Send_Scheduler(parsel As Byte)
        Send_progarm_panel.Visible = True
        Programm_RichTextBox.Visible = False
        Send_exit_Button.Enabled = False
        ' Resetting Prog_timout keeps the exit button disabled at the start of each run, because
        ' the scheduler enables it only once this count exceeds 20.
        Prog_timout = 0
        Create_Node_row(0, 0, 3)      'Crate location for title
        boxA(0).Text = "NODE"
        boxB(0).Text = "SEND"
        boxC(0).Text = " OK "
        ' A parsel other than 2, 3 or 4 leaves the title text unchanged.
        Select Case parsel
            Case 2
                Send_panel_title.Text = "ΡΥΘΜΙΣΕΙΣ ΒΑΝΩΝ"
            Case 3
                Send_panel_title.Text = "ΡΥΘΜ. ΒΡΟΧΗΣ ΥΓΡΑΣΙΑΣ"
            Case 4
                Send_panel_title.Text = "ΡΥΘΜΙΣΕΙΣ ΛΕΙΤΟΥΡΓΙΑΣ "
        End Select
        Dim n As Byte
        Dim m As Byte = 0
        For n = 1 To Maxnodes
            If Node_ComTimeout(n) > 0 Then
                Node_state(n) = 1
                m = m + 1
                ' Rows are packed by m while the boxes stay indexed by node number. For example,
                ' if only nodes 2 and 5 answer, boxA(2) lands on row 1 and boxA(5) on row 2; row 0
                ' holds the headings at index 0.
                Create_Node_row(n, m, 3)      'Crate location for node
                boxA(n).Text = CStr(n)
                ' The OK cell starts blank, and only Send_vane_par_Ack writes "OK" into it, which
                ' is what the scheduler tests.
                boxB(n).Text = " "
                boxC(n).Text = " "
            Else
                Node_state(n) = 0
            End If
        Next
        If m > 0 Then
            ' Node_cnt is the round-robin cursor, and zeroing it makes the first scheduler call
            ' begin at node 1.
            Node_cnt = 0
            Send_mode = parsel        'Send Vane_ Dcen param
        Else
            Send_progarm_panel.Visible = False
            Send_mode = 0        'stop send
        End If
    End Sub
    ''' <summary>
    ''' Each call sends at most one frame. It advances Node_cnt from where the previous call
    ''' stopped, wrapping back to 1 after reaching Maxnodes - 1, and sends to the first node in
    ''' state 1 whose OK cell is not "OK". A node in state 2 is passed over until something sets it
    ''' back to 1.
    ''' </summary>
    Private Sub Send_parameters_Scheduler()
        Dim n As Short
        For n = 1 To Maxnodes
            If Node_cnt = Maxnodes - 1 Then
                Node_cnt = 0
            End If
            Node_cnt = Node_cnt + 1
            If Node_state(Node_cnt) = 1 Then
                If boxC(Node_cnt).Text = "OK" Then
                Else
                    Send_Vane_param(Node_cnt)
                    ' Last_Dest records the target so that Last_vane_par_Send marks this node.
                    Last_Dest = Node_cnt
                    ' Each send restarts Prog_timout, so the exit button is enabled only after the
                    ' count climbs above 20 without another send.
                    Prog_timout = 0
                    Exit Sub
                End If
            End If
        Next
        'End of send list check if all send 
        Dim all_done As Byte = 0
        ' Execution reaches this point only when nothing was sent in this call. all_done ends at 0
        ' only if every node of the run shows "OK".
        For n = 1 To Maxnodes
            ' Only nodes of this run count; rows of earlier runs keep their boxes in the arrays.
            If boxB(n) IsNot Nothing And Node_state(n) > 0 Then
                If boxC(n).Text = "OK" Then
                Else
                    all_done = 1
                End If
            End If

        Next
        If all_done = 0 Then
            ' Once all nodes are acknowledged the grid is disposed, and Send_mode 9 marks the run
            ' as finished.
            remove_Node_boxes()
            Send_mode = 9     'All done

            Send_progarm_panel.Visible = False
        End If
        If Prog_timout > 20 Then
            Send_exit_Button.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Marks Last_Dest as in flight: its SEND cell shows " # ", and Node_state 2 keeps the
    ''' scheduler from sending to it again.
    ''' </summary>
    Private Sub Last_vane_par_Send()
        If boxC(Last_Dest) IsNot Nothing Then
            boxB(Last_Dest).Text = " # "
        End If
        Node_state(Last_Dest) = 2      ' is being sent
    End Sub
    ''' <summary>
    ''' Handles an acknowledgement from node N. "OK" is written only while the panel is shown, so an
    ''' acknowledgement arriving after the run has ended does not touch the disposed boxes. The node
    ''' always returns to state 1.
    ''' </summary>
    Private Sub Send_vane_par_Ack(N As Byte)
        If Send_progarm_panel.Visible = True Then
            If boxC(N) IsNot Nothing Then
                boxC(N).Text = "OK"
            End If
        End If
        Node_state(N) = 1
    End Sub
    Private Sub Send_vane_par_Nack(N As Byte)
    End Sub
    ''' <summary>
    ''' Builds one 26-byte frame in TXbuff. Bytes 0 to 4 are the header, byte 5 is the count field,
    ''' and four 5-byte vane slots start at 6, 11, 16 and 21. The last slot ends at byte 25, exactly
    ''' the TXbuff(1) + 2 bytes that sent_TXbuff writes. Mode 4 hands off to Send_time, which builds
    ''' and sends its own frame.
    ''' </summary>
    Private Sub Send_Vane_param(node As Byte)
        Dim n As Short
        ' Clearing bytes 0 to 30 leaves every unused slot byte at zero; the humidity layout fills
        ' only 3 of each 5 bytes.
        For n = 0 To 30
            TXbuff(n) = 0
        Next
        TXbuff(0) = 3              ' Normal node command
        TXbuff(1) = 24             ' Size
        TXbuff(2) = 0              '
        TXbuff(3) = node           '
        TXbuff(4) = 2              '  Vane parameters

        Select Case Send_mode      'Send Vane_ OR Decen param
            Case 2
                TXbuff(5) = 2       'No of Vanes
                ' Node_vane(node, k) gives the vanepar index of the node's k-th vane.
                Vane_par_to_txbuf(Node_vane(node, 1), 6)
                Vane_par_to_txbuf(Node_vane(node, 2), 11)
                Vane_par_to_txbuf(Node_vane(node, 3), 16)
                Vane_par_to_txbuf(Node_vane(node, 4), 21)
            Case 3
                TXbuff(5) = 5       'No of Vanes
                If Node_Sensor(node) = 0 Then
                    TXbuff(5) = 7
                Else
                End If
                Vane_Hpar_to_txbuf(Node_vane(node, 1), 6)
                Vane_Hpar_to_txbuf(Node_vane(node, 2), 11)
                Vane_Hpar_to_txbuf(Node_vane(node, 3), 16)
                Vane_Hpar_to_txbuf(Node_vane(node, 4), 21)
            Case 4
                Send_time(node, NEXTRFS)
                Exit Sub
        End Select
        ' Any Send_mode value other than 2, 3 or 4 falls through to here and sends a frame that
        ' holds only the header bytes.
        sent_TXbuff()
        Rtb2_TXbuff()
    End Sub
    ''' <summary>
    ''' Packs one vane into 5 bytes at pos. Bytes pos+1 to pos+3 take the low 8 bits of Minflow,
    ''' Maxflow and PpLit, and pos+0 gathers their high bits: Minflow bits 8-9 into bits 0-1,
    ''' Maxflow bits 8-9 into bits 2-3, PpLit bits 8-11 into bits 4-7. For example, Minflow 0x12C,
    ''' Maxflow 0 (sent as 500 = 0x1F4) and PpLit 0x234 give 0x25, 0x2C, 0xF4, 0x34.
    ''' </summary>
    Private Sub Vane_par_to_txbuf(vaneNo As Byte, pos As Byte)
        Dim field_val As Short
        ' The division yields a Double that is rounded on assignment to Short, with halves going
        ' to the even number. For example, Ch_Delay 9 gives 4.5, stored as 4.
        field_val = vanepar(vaneNo).Ch_Delay / 2
        TXbuff(pos + 4) = (field_val And &HFF)
        field_val = vanepar(vaneNo).Minflow
        TXbuff(pos + 1) = (field_val And &HFF)
        ' Masking before dividing makes each division exact. Bits above the kept ranges are
        ' dropped.
        Dim high_bits As Short = (field_val And &H300) / &H100
        field_val = vanepar(vaneNo).Maxflow
        ' A zero Maxflow is sent as 500.
        If field_val = 0 Then
            field_val = 500
        End If
        TXbuff(pos + 2) = (field_val And &HFF)
        high_bits = high_bits + (field_val And &H300) / &H40
        field_val = vanepar(vaneNo).PpLit
        TXbuff(pos + 3) = (field_val And &HFF)
        high_bits = high_bits + (field_val And &HF00) / &H10
        TXbuff(pos + 0) = high_bits
    End Sub
    ''' <summary>
    ''' Packs the humidity fields of one vane into pos+0 to pos+2 of its 5-byte slot, each cut to
    ''' its low byte. Bytes pos+3 and pos+4 keep the zero written by Send_Vane_param.
    ''' </summary>
    Private Sub Vane_Hpar_to_txbuf(vaneNo As Byte, pos As Byte)
        Dim field_val As Short
        Dim vane_node As Byte
        field_val = vanepar(vaneNo).Humidity
        TXbuff(pos + 0) = (field_val And &HFF)
        field_val = vanepar(vaneNo).Sensor
        ' Vnode holds node and vane as tens and units, the same split Send_time uses for the
        ' master. A Sensor equal to the vane's own node is sent as 255.
        vane_node = vanepar(vaneNo).Vnode / 10       'get vane,Node no 
        If vane_node = field_val Then
            field_val = 255            ' arxikopoihsh sto unused
        End If
        TXbuff(pos + 1) = (field_val And &HFF)
        field_val = vanepar(vaneNo).Prog_Shift
        TXbuff(pos + 2) = (field_val And &HFF)
    End Sub
    Private Sub Send_exit_Button_Click(sender As Object, e As EventArgs) Handles Send_exit_Button.Click
        Send_exit()
    End Sub
    ''' <summary>
    ''' Cancels a run: Send_mode 0 stops the scheduler, and the grid is hidden and disposed.
    ''' </summary>
    Private Sub Send_exit()
        Prog_timout = Prog_timout + 1
        Send_mode = 0
        Send_progarm_panel.Visible = False
        remove_Node_boxes()
    End Sub
    ''' <summary>
    ''' Removes the title row (index 0) and every node row from the panel and disposes them. The
    ''' arrays keep their references.
    ''' </summary>
    Public Sub remove_Node_boxes()
        Dim m As Byte
        For m = 0 To Maxnodes
            If boxA(m) IsNot Nothing Then
                Send_progarm_panel.Controls.Remove(boxA(m)) : boxA(m).Dispose()
            End If
            If boxB(m) IsNot Nothing Then
                Send_progarm_panel.Controls.Remove(boxB(m)) : boxB(m).Dispose()
            End If
            If boxC(m) IsNot Nothing Then
                Send_progarm_panel.Controls.Remove(boxC(m)) : boxC(m).Dispose()
            End If
            If boxD(m) IsNot Nothing Then
                Send_progarm_panel.Controls.Remove(boxD(m)) : boxD(m).Dispose()
            End If

        Next
    End Sub
    ''' <summary>
    ''' Creates read-only NODE, SEND and OK boxes at index Node, plus a fourth box when collumn is
    ''' not 3, then resizes the panel to end below this row. Rows are 23 pixels apart starting at y
    ''' 28, and boxes are 45 wide at x 5, 53, 101 and 149. For example, row 2 with 3 columns sits at
    ''' y 74, moves the exit button to (81, 104), and makes the panel 144 high and 161 wide.
    ''' </summary>
    Public Sub Create_Node_row(Node As Byte, row As Byte, collumn As Byte)
        Dim posx1, posy1, height, width, xpos, ypos As Integer
        width = 45
        height = 23
        posx1 = 5
        posy1 = 5 + height
        xpos = posx1
        ypos = posy1 + row * height
        Send_panel_title.Location = New Point(5, 5)    ' Set position title box over Butt
        ' The title spans all columns and their gaps; 3 columns give 45*3 + 3*2 = 141 pixels.
        Send_panel_title.Size = New Size(width * (collumn) + (3 * (collumn - 1)), 20)
        boxA(Node) = New TextBox
        boxA(Node).Size = New Size(width, 20)
        boxA(Node).Location = New Point(xpos, ypos)
        ' Box names use the row number, not the node number, so a name differs from its array
        ' index whenever nodes are skipped.
        boxA(Node).Name = "A" & CStr(row)
        boxA(Node).TextAlign = HorizontalAlignment.Right
        boxA(Node).Text = "-"
        boxA(Node).ReadOnly = True
        boxA(Node).BackColor = Color.White
        Send_progarm_panel.Controls.Add(boxA(Node))
        boxA(Node).Visible = True
        xpos = xpos + width + 3

        boxB(Node) = New TextBox
        boxB(Node).Size = New Size(width, 20)
        boxB(Node).Location = New Point(xpos + 0, ypos)
        boxB(Node).Name = "B" & CStr(row)
        boxB(Node).TextAlign = HorizontalAlignment.Right
        boxB(Node).Text = "-"
        boxB(Node).ReadOnly = True
        boxB(Node).BackColor = Color.White
        Send_progarm_panel.Controls.Add(boxB(Node))
        xpos = xpos + width + 3

        boxC(Node) = New TextBox
        boxC(Node).Size = New Size(width, 20)
        boxC(Node).Location = New Point(xpos + 0, ypos)
        boxC(Node).Name = "C" & CStr(row)
        boxC(Node).TextAlign = HorizontalAlignment.Right
        boxC(Node).Text = "-"
        boxC(Node).ReadOnly = True
        boxC(Node).BackColor = Color.White
        Send_progarm_panel.Controls.Add(boxC(Node))


        If collumn = 3 Then
        Else
            xpos = xpos + width + 3
            boxD(Node) = New TextBox
            boxD(Node).Size = New Size(width, 20)
            boxD(Node).Location = New Point(xpos + 0, ypos)
            boxD(Node).Name = "D" & CStr(row)
            boxD(Node).TextAlign = HorizontalAlignment.Right
            boxD(Node).Text = "-"
            boxD(Node).ReadOnly = True
            boxD(Node).BackColor = Color.White
            Send_progarm_panel.Controls.Add(boxD(Node))

        End If
        ' Every call moves the exit button and resizes the panel, so the last row created decides
        ' the final layout. Init_param_Send_Scheduler creates rows in increasing order, so the
        ' panel ends sized for the bottom row.
        Send_exit_Button.Location = New Point(xpos - 20, ypos + 30)
        Send_progarm_panel.Height = ypos + 70
        Send_progarm_panel.Width = xpos + 60

    End Sub
    ''' <summary>
    ''' Builds and sends the clock and settings frame, either to node N or, when N is 0, as a
    ''' broadcast with its own header. The time goes in bytes 6-7, form settings in 8-11 and 16-17,
    ''' the day of the month in 12, Flags in 14-15, the master node and vane in 18-19, and two more
    ''' settings in 20-21.
    ''' </summary>
    Private Sub Send_time(N As Byte, Flags As Short)
        Dim day1 As Integer = DateAndTime.Day(Now)
        Dim inx As Short
        For inx = 0 To 30
            TXbuff(inx) = 0
        Next
        ' This call comes before byte 11 reads Options_val.
        get_options()            ' Update Options 
        ' Send RFS Parameter 
        Dim timenow As Integer
        Dim Time_lobyte, Time_hibyte As Byte
        timenow = GetSecs(TimeOfDay.ToString("HH:mm:ss"))
        ' GetSecs's value is halved and split low byte first. For example, 46800 halves to 23400 =
        ' 0x5B68 and goes out as 0x68, then 0x5B; bits above 16 are dropped by the masks.
        If timenow > 0 Then
            timenow = timenow / 2
        End If
        Time_lobyte = timenow And &HFF
        Time_hibyte = (timenow And &HFF00) / &H100
        If N = 0 Then
            TXbuff(0) = 2              ' broadcast 
            TXbuff(1) = 24             ' Size
            TXbuff(2) = 255              '
            TXbuff(3) = 254          '
            TXbuff(4) = 0              ' RFS
            TXbuff(5) = 1
        Else
            TXbuff(0) = 3              ' normal Node command
            TXbuff(1) = 24             ' Size
            TXbuff(2) = 0              '
            TXbuff(3) = N          '
            TXbuff(4) = 2              ' RFS
            TXbuff(5) = 4
        End If
        TXbuff(6) = Time_lobyte
        TXbuff(7) = Time_hibyte
        TXbuff(8) = to_int(parambox(6).Text, 20) And &HFF          ' Min Flow
        TXbuff(9) = to_int(parambox(7).Text, 20) And &HFF          ' Maxflow
        TXbuff(10) = to_int(G_percent, 100) And &HFF
        TXbuff(11) = (Options_val And &HFF)       ' Send Options
        ' Byte 12 holds the day of the month read at the start of the method.
        TXbuff(12) = (day1 And &HFF)            ' time_zone 
        ' Flags are sent low byte first, and byte 13 stays zero.
        TXbuff(14) = (Flags And &HFF)                  ' NEXTRFS
        TXbuff(15) = (Flags And &HFF00) / &H100        ' NEXTRFS
        ' These two settings are halved before being masked to one byte.
        TXbuff(16) = (to_int(parambox(3).Text, 15) / 2) And &HFF  ' MinFix flow
        TXbuff(17) = (to_int(parambox(4).Text, 15) / 2) And &HFF  ' MaxFix flow
        TXbuff(18) = (vanepar(Masterno).Vnode / 10)        ' MAsternode 
        TXbuff(19) = (vanepar(Masterno).Vnode Mod 10)       'MasterVane 
        TXbuff(20) = (to_int(parambox(9).Text, 0)) And &HFF      ' num_Nodes
        TXbuff(21) = (to_int(parambox(10).Text, 0)) And &HFF     ' starting node 
        sent_TXbuff()  ' Broadcast 
        Rtb2_TXbuff()
    End Sub
    Private Sub Net_test_MenuItem_Click(sender As Object, e As EventArgs) Handles Net_test_MenuItem.Click
        Programm_RichTextBox.Visible = False
        Sub_panels_off()
        Net_Panel.Visible = True
        Show_net.Checked = True
        Show_nodes.Checked = True
        Refreshnet()
    End Sub
    ''' <summary>
    ''' Leaves the network panel and loads the same stop frame as Stop_Check_Click into TXbuff.
    ''' Send_TXbuf_RFS is set to 6, the byte count str2buffer returns for this string.
    ''' </summary>
    Private Sub NetExitButton_Click(sender As Object, e As EventArgs) Handles NetExitButton.Click
        Normal_Panel.Visible = True
        Net_Panel.Visible = False
        Set_Hum_Sensor.Checked = False
        Refreshnet()
        Dim no_bytes As Short
        no_bytes = str2buffer("0A 04 ff ff 20 00")
        Send_TXbuf_RFS = 6
    End Sub
    Private Sub Position_Exit_Button_Click(sender As Object, e As EventArgs) Handles Position_Exit_Button.Click
        Normal_Panel.Visible = True
        Position_panel.Visible = False
        Set_Hum_Sensor.Checked = False
        Loc_adj_CheckBox.Checked = False
        Size_Adj_CheckBox.Checked = False
        Refreshnet()

    End Sub
    Private Sub ClearButtonNet_Click(sender As Object, e As EventArgs)
        RichTextBox2.Text = ""
    End Sub
    ''' <summary>
    ''' The start and stop frames differ only in their last byte: 01 here, 00 in Stop_Check_Click
    ''' and NetExitButton_Click.
    ''' </summary>
    Private Sub Start_Check_Click(sender As Object, e As EventArgs) Handles Start_Check_net.Click
        Dim no_bytes As Short
        no_bytes = str2buffer("0A 04 ff ff 20 01")
        Send_TXbuf_RFS = 6

    End Sub
    ''' <summary>
    ''' Zeroes entries 0 to 12 of Node_nb for every node, recolors each existing node box except
    ''' node 1 to SkyBlue, then redraws.
    ''' </summary>
    Private Sub Clear_net_Click(sender As Object, e As EventArgs) Handles Clear_net.Click
        Dim m, n As Byte
        For n = 1 To Maxnodes
            m = 0
            Do While m <= 12
                Node_nb(n, m) = 0
                m = m + 1
            Loop
            If n > 1 And node_Box(n) IsNot Nothing Then
                node_Box(n).BackColor = Color.SkyBlue
            End If
        Next
        Refreshnet()

    End Sub
    Private Sub Stop_Check_Click(sender As Object, e As EventArgs) Handles Stop_Check_net.Click
        Dim no_bytes As Short
        no_bytes = str2buffer("0A 04 ff ff 20 00")
        Send_TXbuf_RFS = 6


    End Sub
    Private Sub Button_clear(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Parses a hex string into TXbuff from index 0 and returns the byte count, which is also left
    ''' in TXlen. Spaces are dropped and an odd digit count gets a leading 0. For example, "0A 04 ff
    ''' ff 20 01" becomes 6 bytes, and "ABC" becomes bytes 0A BC. A character that is not hex makes
    ''' Convert.ToByte throw.
    ''' </summary>
    Public Function str2buffer(Hexstr As String) As Short
        Hexstr = Replace(Hexstr, " ", "")
        If Len(Hexstr) Mod 2 = 1 Then
            Hexstr = "0" & Hexstr
        End If
        TXlen = 0
        For idx As Integer = 0 To Hexstr.Length - 1 Step 2
            TXbuff(TXlen) = Convert.ToByte(FormatHex(Hexstr).Substring(idx, 2), 16)
            TXlen = TXlen + 1
        Next idx
        Debug.WriteLine(Hexstr)
        Debug.WriteLine("TXbuff(0)=" & TXbuff(0) & "TXbuff(1)=" & TXbuff(1))
        Return TXlen
    End Function
    ''' <summary>
    ''' Strips &amp;h and &amp;H markers and left-pads to an even digit count; for example,
    ''' "&amp;HA" becomes "0A".
    ''' </summary>
    Public Function FormatHex(Hex As String) As String
        Hex = Replace(Hex, "&h", "")
        Hex = Replace(Hex, "&H", "")
        If Len(Hex) Mod 2 = 1 Then
            Hex = "0" & Hex
        End If
        Return Hex

    End Function
    ''' <summary>
    ''' Writes TXbuff(1) + 2 bytes, so a frame of size 24 sends bytes 0 to 25. After a failed write,
    ''' SerialPort_Error is 1 and nothing in this method clears it. Later calls skip the write and
    ''' only append the warning to RichTextBox2; the message box appears only for the call that
    ''' failed.
    ''' </summary>
    Private Sub sent_TXbuff()
        length = TXbuff(1) + 2
        If SerialPort_Error = 0 Then

            Try
                GlobalVariables.SerialPort1.Write(TXbuff, 0, length)
            Catch ex As Exception
                SerialPort_Error = 1
                MessageBox.Show("Ελεγξε-συνδεσε το USB και ξαναξεκινα το προγρραμμα ", "ΠΡΟΒΛΗΜΑ ΣΤΗΝ ΣΕΙΡΙΑΚΗ ΘΥΡΑ")
            End Try
            ' Last_send_timeout is reset after every attempted write, including one that failed.
            Last_send_timeout = 0
        End If
        If SerialPort_Error = 1 Then
            RichTextBox2.AppendText("ΠΡΟΒΛΗΜΑ ΣΤΗΝ ΣΕΙΡΙΑΚΗ ΘΥΡΑ " + vbCrLf)
            RichTextBox2.AppendText("Ελεγξε-επανασυνδεσε το USB και ξαναξεκινα το προγραμμα " + vbCrLf)
            RichTextBox2.ScrollToCaret()
        End If
    End Sub
    ''' <summary>
    ''' Works like sent_TXbuff but sends TXbuff2, and leaves Last_send_timeout unchanged.
    ''' </summary>
    Private Sub sent_TXbuff2()
        length = TXbuff2(1) + 2
        If SerialPort_Error = 0 Then

            Try
                GlobalVariables.SerialPort1.Write(TXbuff2, 0, length)
            Catch ex As Exception
                SerialPort_Error = 1
                MessageBox.Show("Ελεγξε-συνδεσε το USB και ξαναξεκινα το προγρραμμα ", "ΠΡΟΒΛΗΜΑ ΣΤΗΝ ΣΕΙΡΙΑΚΗ ΘΥΡΑ")
            End Try
        End If
        If SerialPort_Error = 1 Then
            RichTextBox2.AppendText("ΠΡΟΒΛΗΜΑ ΣΤΗΝ ΣΕΙΡΙΑΚΗ ΘΥΡΑ " + vbCrLf)
            RichTextBox2.AppendText("Ελεγξε-επανασυνδεσε το USB και ξαναξεκινα το προγραμμα " + vbCrLf)
            RichTextBox2.ScrollToCaret()
        End If
    End Sub
    ''' <summary>
    ''' Writes through the form's SerialPort1, not the GlobalVariables.SerialPort1 used by
    ''' sent_TXbuff. After a port error it does nothing and shows nothing.
    ''' </summary>
    Public Sub tocomport(str2send As String)
        If SerialPort_Error = 0 Then

            If SerialPort1.IsOpen = True Then
                SerialPort1.Write(str2send)
            Else
                MsgBox("COM PORT IS CLOSED", MsgBoxStyle.Critical, " ")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Polls CTS in a tight loop on the calling thread for up to 1000 ms, then writes TXbuff(1) + 5
    ''' bytes, three more than sent_TXbuff. If CTS never rises, nothing is sent or reported.
    ''' </summary>
    Private Sub sent_TXbuff_CTS()
        If SerialPort1.IsOpen = True Then
            Dim sw As New Stopwatch
            length = TXbuff(1) + 5
            sw.Start()
            Do While sw.ElapsedMilliseconds < 1000
                If SerialPort1.CtsHolding = True Then
                    SerialPort1.Write(TXbuff, 0, length)
                    Exit Sub
                End If
            Loop
            sw.Stop()
        Else
            RichTextBox2.SelectionColor = Color.Red
            RichTextBox2.AppendText("COM PORT IS CLOSED" + vbCrLf)
            RichTextBox2.SelectionColor = Color.Black
        End If
    End Sub
    ''' <summary>
    ''' Shows the TXbuff(1) + 2 bytes that sent_TXbuff writes, and only while test mode is checked.
    ''' </summary>
    Private Sub Rtb2_TXbuff()
        Dim datalen As Byte
        Dim inx As Short
        Dim Hex As String

        datalen = TXbuff(1)
        If Test_Mode_CheckBox.Checked = True Then
            RichTextBox2.SelectionColor = Color.Blue
            RichTextBox2.SelectionFont = New Font("Tahoma", 7, FontStyle.Regular)
            For inx = 0 To datalen + 1
                Hex = TXbuff(inx).ToString("X")
                ' A single hex digit gets a leading 0, so the value 10 prints as "0A".
                If Hex.Length = 1 Then
                    Hex = "0" & Hex
                End If
                RichTextBox2.AppendText(Hex + " ")
            Next
            RichTextBox2.AppendText(vbCrLf)
            RichTextBox2.ScrollToCaret()
        End If
    End Sub
    ''' <summary>
    ''' In test mode, echoes the first len bytes of RXbuff in red, capped at 99. A len of 0 prints
    ''' only a line break.
    ''' </summary>
    Private Sub Rtb2_RXbuff(len As Byte)
        Dim inx As Short
        Dim Hex As String
        If Test_Mode_CheckBox.Checked = True Then
            If len > 99 Then
                len = 99
            End If
            RichTextBox2.SelectionColor = Color.Red
            RichTextBox2.SelectionFont = New Font("Tahoma", 7, FontStyle.Regular)
            For inx = 0 To len - 1
                Hex = RXbuff(inx).ToString("X")
                If Hex.Length = 1 Then
                    Hex = "0" & Hex
                End If
                RichTextBox2.AppendText(Hex + " ")
            Next
            RichTextBox2.AppendText(vbCrLf)
            RichTextBox2.ScrollToCaret()
        End If
    End Sub
    Private Sub Test_text(str As String)
        If Test_Mode_CheckBox.Checked = True Then
            RichTextBox2.AppendText(str)
        Else
        End If
    End Sub
    ''' <summary>
    ''' A left click with Loc_adj_CheckBox checked places the item picked earlier (usednn, usedtype)
    ''' at the click point. usedtype 1 is a node box, offset 14 pixels up and left and saved in
    ''' Node_Location. Anything else is a vane, offset 12 and not stored. usednn is then cleared, so
    ''' the next click moves nothing. A right click redraws the network and hides the program text
    ''' box.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        PictureBox1.Focus()
        If e.Button = MouseButtons.Left Then
            xpos1 = e.X

            Debug.WriteLine(e.Button)
            If usednn > 0 And Loc_adj_CheckBox.Checked Then
                If usedtype = 1 Then     'node
                    CurrentPoint.X = e.X - 14
                    CurrentPoint.Y = e.Y - 14
                    node_Box(usednn).BackColor = Color.SkyBlue
                    node_Box(usednn).Location = CurrentPoint
                    Node_Location(usednn) = CurrentPoint
                Else                 ' Vanes
                    CurrentPoint.X = e.X - 12
                    CurrentPoint.Y = e.Y - 12
                    Vane(usednn).BackColor = Color.Lime
                    Vane(usednn).Location = CurrentPoint
                End If
                usednn = 0
            End If

        End If
        If e.Button = MouseButtons.Right Then
            Refreshnet()
            Programm_RichTextBox.Visible = False
        End If
    End Sub
    Private Sub pictureBox1mpos(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove
        Mposx = e.X
        Mposy = e.Y
    End Sub
    Private Sub PictureBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseUp
    End Sub
    ''' <summary>
    ''' Shows Form4 modally. If SaveRFS is set afterwards, the program is written to Prog_File, the
    ''' execution list and node program steps are rebuilt, and the flag is cleared. The user is then
    ''' told the program was saved and must be sent as an executable to take effect.
    ''' </summary>
    Private Sub Opendb()
        Dim dbox As New Form4
        dbox.ShowDialog()
        dbox.Dispose()
        If SaveRFS Then
            Saveprogram(Prog_File)
            Make_exelist()
            Update_node_progsteps()
            SaveRFS = False
            MessageBox.Show("Το πρόγραμμα " & Prog_File & " αποθηκεύτηκε." + vbCrLf + "Πρέπει να γίνει  'ΑΠΟΣΤΟΛΗ ΕΚΤΕΛΕΣΙΜΟΥ'" + vbCrLf + "Για να ενεργοποιηθεί.")
        End If
    End Sub
    ''' <summary>
    ''' Shows formT modally and refreshes nodes and vanes, saving the ini file in the current
    ''' directory when SaveRFS is set. It then acts on Form_ret_value: 1 calls Vane_data_tomain and
    ''' 2 calls Send_All_Vane_param.
    ''' </summary>
    Private Sub Opendbt()
        Dim dbox As New formT
        dbox.ShowDialog()
        Show_nodes_and_vanes()
        nodes_Vane_update()
        If SaveRFS Then
            SaveiniFile(My.Computer.FileSystem.CurrentDirectory & "\Telmetra.ini")
        End If
        If Form_ret_value = 1 Then
            Vane_data_tomain()
        End If
        If Form_ret_value = 2 Then
            Send_All_Vane_param()
        End If
    End Sub
    ''' <summary>
    ''' Overwrites pathFile with one line per Wprograms entry, then one line per group from 0 to
    ''' Group_no whose Vstring is not empty. Sample lines are "Prog = 1  G 2  T 06:30  D 50  E 1  W
    ''' 3" and "Group = 007 M=002 P=080 S=" followed by Vstring, with Format padding the numbers to
    ''' three digits. Any exception is shown in a message box.
    ''' </summary>
    Public Sub Saveprogram(pathFile As String)
        Try
            ' Create an instance of StreamWriter to write text to a file.
            Dim sw As New System.IO.StreamWriter(pathFile)
            Dim s As String = ""
            Dim i As Short
            For i = 0 To Wprograms.Count - 1 Step 1
                sw.Write("Prog = " & Wprograms(i).progno.ToString)
                sw.Write("  G " & Wprograms(i).Ugroup.ToString)
                sw.Write("  T " & Wprograms(i).time.ToString("HH:mm"))
                sw.Write("  D " & Wprograms(i).Dperc.ToString)
                sw.Write("  E " & Wprograms(i).Every.ToString)
                sw.Write("  W " & Wprograms(i).Day.ToString)
                sw.Write("    " + vbCrLf)

            Next
            For i = 0 To Group_no Step 1
                If Grouppar(i).Vstring <> "" Then
                    s = "Group = " & Format(i, "000")
                    s = s & " M=" & Format(Grouppar(i).Multi, "000")
                    s = s & " P=" & Format(Grouppar(i).Vperc, "000")
                    s = s & " S=" & Grouppar(i).Vstring
                    sw.Write(s + vbCrLf)
                End If
            Next
            sw.Close()
        Catch e As Exception
            MessageBox.Show(e.Message)
        End Try
    End Sub
End Class
