Imports System
Imports System.Threading
Imports System.IO.Ports
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Drawing
Imports System.Media
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "Serial port Rxbuff"

    ' routine & function vars

#End Region

    ' parameters


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' This rutine is check and use serial port data
        If (GlobalVariables.SerialPort1.IsOpen) Then

            ' Each tick starts a new frame at buffer index 0. Datalen starts at 80, so a frame
            ' whose length is never learned is read until 81 bytes (dpnt > 80) or until the port
            ' times out. newdat records whether any byte arrived at all.
            Datalen = 80
            dpnt = 0
            newdat = 0

            Dim i As Short

            ' Reads one byte at a time. The loop ends on a frame terminator, when the length is
            ' passed, or on a read timeout. A timeout before the first byte leaves newdat at 0.
            While (1 = 1)

                Try
                    ' ReadByte waits up to the port's read timeout. The TimeoutException is the
                    ' normal end of a burst, so an idle port costs one timeout wait per tick.
                    Data = GlobalVariables.SerialPort1.ReadByte

                Catch ex As TimeoutException
                    Exit While

                End Try

                RXbuff(dpnt) = Data
                dpnt += 1
                newdat = 1

                ' The first byte picks the framing rule. Text frames starting with &, : or > end
                ' on a line feed (10), and f and h frames end at 34 bytes. Any other frame takes
                ' its length from byte 1 when that byte is below 80: Datalen becomes byte+1, and
                ' the loop stops once dpnt exceeds it. For example, byte 1 = 20 gives Datalen 21,
                ' so reading stops after 22 bytes.
                Select Case RXbuff(0)
                    Case Asc("&"), Asc(":"), Asc(">")
                        If Data = 10 Then Exit While
                    Case Asc("f"), Asc("h")
                        If dpnt = 34 Then Exit While
                    Case Else
                        If Data < 80 And dpnt = 2 Then Datalen = Data + 1

                End Select

                ' For text, f and h frames Datalen stays 80, so this is the fallback limit when no
                ' terminator or fixed length is reached first.
                If dpnt > Datalen Then Exit While

            End While

            ' No byte arrived this tick, so there is nothing to dispatch.
            If newdat = 0 Then Exit Sub


            ' Except for & frames, a frame whose second byte is below 90 is passed to Rtb2_RXbuff
            ' with a count of Datalen+1.
            If RXbuff(1) < 90 Then
                If (RXbuff(0) <> Asc("&")) Then Rtb2_RXbuff(Datalen + 1)
            End If

            ' & frames are status text. They are shown through Test_text, then the third byte (N
            ' or S) together with the current Send_mode decides which last-sent step is confirmed.
            ' Mode 1 is the program transfer and modes 2 to 4 are the vane-parameter transfer, the
            ' same split Timer2 uses to pick a scheduler. The handler returns so no other branch
            ' sees the frame.
            If RXbuff(0) = Asc("&") Then

                message = System.Text.Encoding.UTF8.GetString(RXbuff, 0, dpnt)
                Test_text(message)
                If Test_Mode_CheckBox.Checked = True Then RichTextBox2.ScrollToCaret()

                ' check latest sent program

                Mesgid = Convert.ToChar(RXbuff(2))
                Select Case Mesgid
                    Case "N"
                        Select Case Send_mode
                            Case 1
                                Last_program_Nsend()


                        End Select
                    Case "S"
                        Select Case Send_mode
                            Case 1
                                Last_program_Send()

                            Case 2, 3, 4
                                Last_vane_par_Send()


                        End Select
                End Select
                Exit Sub

            End If

            ' : and > frames are shown verbatim. Only > frames get a line break and go to
            ' Do_email_log. No Exit Sub follows, so these frames continue through the later tests,
            ' but their first byte matches none of them.
            If RXbuff(0) = Asc(">") Or RXbuff(0) = Asc(":") Then
                message = System.Text.Encoding.UTF8.GetString(RXbuff, 0, dpnt)

                RichTextBox2.AppendText(message)
                If RXbuff(0) = Asc(">") Then RichTextBox2.AppendText(vbCrLf)

                RichTextBox2.ScrollToCaret()
                If RXbuff(0) = Asc(">") Then Do_email_log(message)

            End If


            ' An f frame is a stored vane record. Byte 7 is the node number, and RxbuffLH(32)
            ' minus one is shown in Stored_Records_textbox for 20 Timer2 ticks, because Timer2
            ' counts the timeout down and hides the box at zero.
            If RXbuff(0) = Asc("f") Then

                NodeIndex = RXbuff(7)

                Stored_Records_textbox.Text = RxbuffLH(32) - 1
                Stored_Records_textbox.Visible = True
                Stored_Records_textbox_timeout = 20

                ' Vane file data
                If NodeIndex < Maxnodes Then

                    ' Each node has four vanes in 5-byte blocks: status at 12+5i, duration at
                    ' 13+5i (doubled), litres at 15+5i. For i = 2 that means bytes 22, 23 and 25.
                    ' Node_vane maps the node's slot 1 to 4 onto a global vane number.
                    For i = 0 To 3
                        VaneIndex = Node_vane(NodeIndex, i + 1)

                        Status = RXbuff(12 + i * 5)

                        GlobalVariables.vanepar(VaneIndex).Vdur_C = RxbuffLH(13 + i * 5) * 2
                        GlobalVariables.vanepar(VaneIndex).Vlit_C = RxbuffLH(15 + i * 5)
                        Last_Vstatus = GlobalVariables.vanepar(VaneIndex).Vstatus
                        GlobalVariables.vanepar(VaneIndex).Vstatus = Status
                        ' A start status (1) snapshots the current duration into Vdur_S.
                        ' Do_Vanelog later subtracts Vdur_C from that snapshot to get litres per
                        ' minute.
                        If Status = 1 Then GlobalVariables.vanepar(VaneIndex).Vdur_S = GlobalVariables.vanepar(VaneIndex).Vdur_C ' start duration

                        Thismonth = Month(Now())
                        Thisday = Day(Now())

                        ' The log time takes the day from byte 1, the month from the PC clock, and
                        ' the time of day from RxbuffLH(2) doubled as seconds. For example, a
                        ' value of 1800 gives 3600 seconds, shown as 01:00:00.
                        Logday = RXbuff(1)
                        log_tim = TimeSpan.FromSeconds(RxbuffLH(2) * 2)
                        GlobalVariables.vanepar(VaneIndex).Log_time = Format(Logday, "00") + "-" + Format(Thismonth, "00") + " " + log_tim.ToString

                        If Test_Mode_CheckBox.Checked = True Then
                            RichTextBox2.AppendText((i + 1).ToString + "  " +
                                                    "Dur=" + GlobalVariables.vanepar(VaneIndex).Vdur_C.ToString.PadLeft(3) +
                            "  Lit=" + GlobalVariables.vanepar(VaneIndex).Vlit_C.ToString.PadLeft(3) +
                           "  Stat=" + Status.ToString.PadLeft(2) + "." + Alarm.ToString & vbCrLf)

                            RichTextBox2.ScrollToCaret()
                        End If


                        ' Statuses of 127 and above are not written to the vane log. The R-frame
                        ' display treats values above 128 as old records.
                        If (Status < 127) Then Do_Vanelog(VaneIndex, Status)


                    Next
                End If

                Exit Sub


            End If

            ' An h frame is a compressed humidity list. The header is the day from byte 1, the PC
            ' month and the doubled time from RxbuffLH(2). It is followed by node=value pairs
            ' taken two bytes at a time from byte 4, and a zero node byte ends the list. The
            ' shared code below shows the message and logs it.
            If RXbuff(0) = Asc("h") Then  ' compress data

                Stored_Records_textbox.Text = RxbuffLH(32) - 1
                Stored_Records_textbox.Visible = True
                Stored_Records_textbox_timeout = 20
                Thismonth = Month(Now())
                Thisday = Day(Now())
                Logday = RXbuff(1)
                log_tim = TimeSpan.FromSeconds(RxbuffLH(2) * 2)
                message = Format(Logday, "00") + "-" + Format(Thismonth, "00") + " " + log_tim.ToString + "% |"
                For i = 0 To 32 Step 2
                    NodeIndex = RXbuff(i + 4)
                    If NodeIndex > 0 Then
                        message += NodeIndex.ToString.PadLeft(3) + "=" + RXbuff(i + 5).ToString.PadLeft(3) + "% |"
                    Else
                        Exit For
                    End If

                Next
            ElseIf (RXbuff(0) = Asc("g")) Then

                message = DateTime.Now.ToString("dd/MM HH:mm:ss") + " |"
                For i = 0 To 32 Step 2
                    NodeIndex = RXbuff(i + 2)
                    If NodeIndex > 0 Then
                        message += NodeIndex.ToString.PadLeft(3) + "=" + RXbuff(i + 3).ToString.PadLeft(3) + "% |"
                    Else
                        Exit For
                    End If

                Next

            Else
                ' Every other first byte skips the humidity output and continues at X, where
                ' neighbour and node frames are handled.
                GoTo X ' Data from node

            End If

            ' Only h and g frames reach here. Their text goes to the screen and to the monthly
            ' HumLog file.
            RichTextBox2.AppendText(message + vbCrLf)
            RichTextBox2.ScrollToCaret()

            Hum_log_next(message)

            Exit Sub


X:

            ' A Y frame lists radio neighbours and is stored as row 1 of Node_nb and Node_rs.
            ' Entries come in 3-byte groups from byte 2, with the neighbour at offset +1 and the
            ' rssi at +2. Only neighbours from 1 to Maxnodes-1 are kept, packed from slot 0. For
            ' example, dpnt = 8 reads neighbours at bytes 3 and 6.
            If RXbuff(0) = Asc("Y") Then ' radio neighbors

                NeighbourIndex = 0
                Test_text("N01")

                Dim neighbour, rssi As Byte

                For i = 2 To dpnt - 1 Step 3

                    neighbour = RXbuff(i + 1)
                    rssi = RXbuff(i + 2)

                    If neighbour < Maxnodes And neighbour > 0 Then


                        Test_text("  " + neighbour.ToString)
                        Test_text("=" + rssi.ToString)

                        Node_nb(1, NeighbourIndex) = neighbour
                        Node_rs(1, NeighbourIndex) = rssi
                        NeighbourIndex += 1

                    End If

                Next

                Test_text(vbCrLf)
                If Test_Mode_CheckBox.Checked = True Then RichTextBox2.ScrollToCaret()

                ' Clears the unused slots up to 12, so neighbours missing from this frame do not
                ' linger from an earlier one.
                While NeighbourIndex <= 12
                    Node_nb(1, NeighbourIndex) = 0
                    NeighbourIndex += 1
                End While

                Exit Sub

            End If

            ' Data from node

            NodeIndex = RXbuff(3)

            ' Node frames carry the node number in byte 3. Numbers at or above Maxnodes are
            ' ignored before any per-node array is indexed.
            If NodeIndex >= Maxnodes Then Exit Sub

            Select Case RXbuff(0)

                ' P and Q are a node's acknowledge and negative acknowledge during a transfer.
                ' Mode 1 routes them to the program sender and modes 2 to 4 to the vane-parameter
                ' sender. In any other mode only the node's activity colour changes.
                Case Asc("P")
                    Show_node_active(NodeIndex)
                    Select Case Send_mode

                        Case 1
                            Send_program_Ack(NodeIndex)

                        Case 2, 3, 4
                            Send_vane_par_Ack(NodeIndex)

                    End Select



                Case Asc("Q")
                    Show_node_active(NodeIndex)
                    Select Case Send_mode

                        Case 1
                            Send_program_Nack(NodeIndex)

                        Case 2, 3, 4
                            Send_vane_par_Nack(NodeIndex)

                    End Select

                Case Asc("R")

                    Show_node_active(NodeIndex)

                    ' For R frames, byte 7 selects what the node is answering.
                    Select Case RXbuff(7) ' answer mode

                        Case 0
                            ' network data
                            ' 4-5 battery voltage

                            age = RxbuffHL(4) * 1.25   ' battery percent to voltage

                            ' Loads the network timeout with 600. Timer2 decrements it each tick
                            ' and clears this node's neighbour row when it reaches zero.
                            Node_netimeout(NodeIndex) = 600

                            Test_text(NodeIndex.ToString + " " + Format(age, "0.00"))

                            NeighbourIndex = 0
                            ' Neighbours are read in 3-byte groups from byte 8. Unlike Y frames
                            ' there is no range filter, and every group is stored in order.
                            For i = 8 To dpnt - 1 Step 3
                                Test_text("  " + RXbuff(i + 1).ToString)
                                Test_text("=" + RXbuff(i + 2).ToString)
                                Node_nb(NodeIndex, NeighbourIndex) = RXbuff(i + 1)
                                Node_rs(NodeIndex, NeighbourIndex) = RXbuff(i + 2)
                                NeighbourIndex += 1
                            Next

                            Test_text(vbCrLf)
                            If Test_Mode_CheckBox.Checked = True Then RichTextBox2.ScrollToCaret()


                            While NeighbourIndex <= 12
                                Node_nb(NodeIndex, NeighbourIndex) = 0
                                NeighbourIndex += 1
                            End While

                            ' Requests a network redraw. Timer2 performs it once more than two
                            ' ticks have passed since the last one.
                            Refresh_Req = 1
                        Case 1
                            Show_node_active(NodeIndex)

                            Test_text(NodeIndex & " Bat " & Node_battery(NodeIndex) & vbCrLf)

                            ' Live vane data uses the same 5-byte layout as f frames but starts at
                            ' byte 8: status at 8+5i, duration at 9+5i, litres at 11+5i. The log
                            ' time comes from the PC clock.
                            For i = 0 To 3

                                VaneIndex = Node_vane(NodeIndex, i + 1)

                                Status = RXbuff(8 + i * 5)

                                GlobalVariables.vanepar(VaneIndex).Vdur_C = RxbuffLH(9 + i * 5) * 2
                                GlobalVariables.vanepar(VaneIndex).Vlit_C = RxbuffLH(11 + i * 5)
                                GlobalVariables.vanepar(VaneIndex).Log_time = DateTime.Now.ToString("dd/MM HH:mm:ss")

                                Last_Vstatus = GlobalVariables.vanepar(VaneIndex).Vstatus
                                GlobalVariables.vanepar(VaneIndex).Vstatus = Status

                                If (Status < 127) Then Do_Vanelog(VaneIndex, Status)

                                ' Vane controls exist only for vanes created on the form. Without
                                ' this check, data for an unplaced vane would dereference Nothing.
                                If Vane(VaneIndex) IsNot Nothing Then
                                    ' Statuses 0, 2 and 6, plus the same values with 128 added,
                                    ' paint the vane idle: gold for the master vane, lime green
                                    ' otherwise. Statuses 1 and 5 paint it coral and snapshot the
                                    ' start duration. 129 and 133 only paint it coral. 3, 10, 11
                                    ' and 12 recolour only the litre label, and the remaining
                                    ' listed values change nothing.
                                    Select Case Status
                                        Case 0, 2, 6, 128, 130, 134
                                            If VaneIndex = Masterno Then
                                                Vane(VaneIndex).BackColor = System.Drawing.Color.Gold
                                            Else
                                                Vane(VaneIndex).BackColor = System.Drawing.Color.LimeGreen
                                            End If
                                            VaneDurLabels(VaneIndex).BackColor = System.Drawing.Color.White

                                        Case 3
                                            Vlit(VaneIndex).BackColor = System.Drawing.Color.LightGray

                                        Case 1, 5
                                            Vane(VaneIndex).BackColor = System.Drawing.Color.Coral
                                            GlobalVariables.vanepar(VaneIndex).Vdur_S = GlobalVariables.vanepar(VaneIndex).Vdur_C
                                            Vlit(VaneIndex).BackColor = System.Drawing.Color.White

                                        Case 129, 133
                                            Vane(VaneIndex).BackColor = System.Drawing.Color.Coral

                                        Case 4

                                        Case 7

                                        Case 10
                                            Vlit(VaneIndex).BackColor = System.Drawing.Color.OrangeRed
                                        Case 11
                                            Vlit(VaneIndex).BackColor = System.Drawing.Color.LightGreen
                                        Case 12
                                            Vlit(VaneIndex).BackColor = System.Drawing.Color.LightPink

                                        Case 8

                                        Case 9

                                        Case 131


                                        Case 132


                                    End Select

                                    Vlit(VaneIndex).Text = GlobalVariables.vanepar(VaneIndex).Vlit_C

                                    ' Durations above 65520 are shown as --- instead of being
                                    ' formatted by min_sec.
                                    If GlobalVariables.vanepar(VaneIndex).Vdur_C > 65520 Then
                                        VaneDurLabels(VaneIndex).Text = "---"
                                    Else
                                        VaneDurLabels(VaneIndex).Text = min_sec(GlobalVariables.vanepar(VaneIndex).Vdur_C, "00")
                                    End If
                                End If
                                If Test_Mode_CheckBox.Checked = True Then

                                    temp_str = "new"
                                    ' Values above 128 are labelled old, and And 127 strips the
                                    ' high bit for display. For example, 130 prints as Stat 2 old.
                                    ' 128 itself is labelled new because the test is strictly
                                    ' greater.
                                    If Status > 128 Then temp_str = "old"

                                    RichTextBox2.AppendText((i + 1).ToString + "  " +
                                                            "Dur=" + GlobalVariables.vanepar(VaneIndex).Vdur_C.ToString.PadLeft(3) +
                                    "  Lit=" + GlobalVariables.vanepar(VaneIndex).Vlit_C.ToString.PadLeft(3) +
                                    "  Stat=" + (Status And 127).ToString.PadLeft(4) + "." + temp_str + vbCrLf)

                                    RichTextBox2.ScrollToCaret()

                                End If

                            Next
                        ' A node status answer. It first resets all four vane displays of the node
                        ' to the idle colour and 00, then reads the status word at byte 8.
                        Case 2

                            Show_node_active(NodeIndex)

                            Node_netimeout(NodeIndex) = 600

                            For i = 1 To 4
                                VaneIndex = Node_vane(NodeIndex, i)
                                If Vane(VaneIndex) Is Nothing Then Continue For

                                If VaneIndex = Masterno Then
                                    Vane(VaneIndex).BackColor = System.Drawing.Color.Gold
                                Else
                                    Vane(VaneIndex).BackColor = System.Drawing.Color.LimeGreen
                                End If
                                VaneDurLabels(VaneIndex).BackColor = System.Drawing.Color.White

                                VaneDurLabels(VaneIndex).Text = "00"

                            Next

                            Status = RxbuffLH(8)

                            ' The low nine bits (mask &H1FF, at most 511) are the battery value.
                            ' It is shown divided by 100 in the node's info label unless the
                            ' humidity view is selected.
                            Node_battery(NodeIndex) = Status And &H1FF

                            If Ninfo(NodeIndex) IsNot Nothing Then
                                If Show_humidity.Checked = False Then Ninfo(NodeIndex).Text = Node_battery(NodeIndex) / 100
                            End If

                            age = RxbuffHL(4) / 8 ' 1/8 sec
                            ' The node clock is RxbuffLH(10) doubled, in seconds, plus RxbuffHL(4)
                            ' in eighths of a second. For example, 20000 and 16 give 40000 + 2 =
                            ' 40002.
                            Node_RTC(NodeIndex) = CInt(RxbuffLH(10) * 2 + age)
                            Node_Next(NodeIndex) = RxbuffLH(24) * 2
                            Node_Vers(NodeIndex) = RxbuffLH(26)

                            ' Check if correct time
                            Temp = Node_Next(NodeIndex)
                            ' The clock is checked only when Node_Next is below 86300 or equals
                            ' 131070 (raw 65535 doubled). Drift of more than 5 seconds from the PC
                            ' time sets Node_Rtcrfs to 1, and Timer2 later sends that node the
                            ' time. For example, a node at 40010 against a PC at 40000 is flagged.
                            If ((Temp < 86300) Or (Temp = 131070)) Then
                                Temp = GetSecs(TimeOfDay.ToString("HH:mm:ss"))
                                If (((Node_RTC(NodeIndex)) > (Temp + 5)) Or ((Node_RTC(NodeIndex)) < (Temp - 5))) Then
                                    message = "Node " & NodeIndex & " Time adjust " & Node_RTC(NodeIndex) & " / " & Temp
                                    Do_Node_text_log(message)
                                    Test_text(message)
                                    Node_Rtcrfs(NodeIndex) = 1
                                End If
                            End If


                            ' Bit 14 (16384) of the status word reports a vane on/off error and
                            ' bit 13 (8192) a CPU reset. Both are shown and written to the node
                            ' text log.
                            If (Status And 16384) > 0 Then
                                message = "Node " & NodeIndex & " VANE ON/OFF ERROR"
                                RichTextBox2.AppendText(message + vbCrLf)

                                Do_Node_text_log(message)
                            End If
                            If (Status And 8192) > 0 Then
                                message = "Node " & NodeIndex & " CPU RESET"
                                RichTextBox2.AppendText(message + vbCrLf)
                                Do_Node_text_log(message)

                            End If

                            ' radio
                            i = 12
                            NeighbourIndex = 0
                            ' Fills neighbour slots 0 to 5 from byte pairs at bytes 12 to 23,
                            ' keeping zero entries as they come.
                            Do
                                Node_nb(NodeIndex, NeighbourIndex) = RXbuff(i + 0)
                                Node_rs(NodeIndex, NeighbourIndex) = RXbuff(i + 1)
                                i += 2
                                NeighbourIndex += 1
                            Loop Until (NeighbourIndex > 5)

                            If Test_Mode_CheckBox.Checked = True Then
                                ' The version shown here is the single byte 27, while Node_Vers
                                ' holds RxbuffLH(26).
                                RichTextBox2.AppendText(NodeIndex & " Bat=" & Node_battery(NodeIndex) & " Next=" & TimeSpan.FromSeconds(Node_Next(NodeIndex)).ToString.PadLeft(7) & " Time=" & TimeSpan.FromSeconds(Node_RTC(NodeIndex)).ToString.PadLeft(7) & " Vers=" & RXbuff(27) & vbCrLf)
                                NeighbourIndex = 0
                                Do
                                    If (Node_nb(NodeIndex, NeighbourIndex) > 0) Then RichTextBox2.AppendText("Node " & Node_nb(NodeIndex, NeighbourIndex) & " Rssi " & Node_rs(NodeIndex, NeighbourIndex) & vbCrLf)
                                    NeighbourIndex += 1
                                Loop Until (NeighbourIndex > 5)

                                RichTextBox2.ScrollToCaret()

                            End If

                            Refresh_Req = 1

                        Case 3 ' new next data

                            message = "Node " & NodeIndex & " " & vbCrLf
                            If List_next_Vane.Checked = True Or Test_Mode_CheckBox.Checked = True Then RichTextBox2.AppendText(message)

                            ' Next-run data uses 3-byte blocks from byte 12: the time in RxbuffLH
                            ' at 12+3i (doubled) and the day offset at 14+3i.
                            For i = 0 To 3
                                ' node vane !
                                VaneIndex = Node_vane(NodeIndex, i + 1)

                                Dim new_time As Integer = RxbuffLH(12 + i * 3) * 2
                                Dim new_day As Byte = RXbuff(14 + i * 3)

                                GlobalVariables.vanepar(VaneIndex).Next_time = new_time
                                GlobalVariables.vanepar(VaneIndex).Next_day = new_day

                                message = new_day.ToString.PadLeft(2) + "+ " + TimeSpan.FromSeconds(new_time).ToString.PadLeft(10)

                                ' TimeSpan.ToString writes days as d.hh:mm:ss once the time
                                ' exceeds a day, so the dot becomes a space. For example, 90000
                                ' seconds becomes 1 01:00:00.
                                message = message.Replace(".", " ")

                                ' Day offset 99 is shown as no scheduled run.
                                If (new_day = 99) Then
                                    message = "--- --:--"
                                End If


                                GlobalVariables.vanepar(VaneIndex).Next_descr = message

                                If VaneNextLabels(VaneIndex) IsNot Nothing Then
                                    VaneNextLabels(VaneIndex).Text = message
                                End If

                                If List_next_Vane.Checked = True Or Test_Mode_CheckBox.Checked = True Then
                                    message = "> Next for Vane " & VaneIndex & " = " & message
                                    RichTextBox2.AppendText(message + vbCrLf)
                                    RichTextBox2.ScrollToCaret()
                                End If
                            Next

                        Case 4

                            Hum_value.Text = RxbuffLH(8)

                        Case 6 ' humidity answer


                            ' Humidity is stored per node always. The info label shows it with %
                            ' only when the humidity view is selected, otherwise that label keeps
                            ' the battery value.
                            Node_Humidity(NodeIndex) = RxbuffLH(8)
                            If Show_humidity.Checked = True And Ninfo(NodeIndex) IsNot Nothing Then
                                Ninfo(NodeIndex).Text = Node_Humidity(NodeIndex) & "%"
                            End If

                            message = NodeIndex & " " & Node_Humidity(NodeIndex)

                    End Select

            End Select
        End If


    End Sub
    ''' <summary>
    ''' Marks a node as heard. The node box turns pink and the communication timeout is reloaded.
    ''' Timer2 counts it down, turns the box sky blue at zero, and runs node logging only while it
    ''' is above zero.
    ''' </summary>
    Public Sub Show_node_active(ByVal N As Byte)

        Node_ComTimeout(N) = ComTimeout_value
        If node_Box(N) IsNot Nothing Then
            node_Box(N).BackColor = System.Drawing.Color.LightPink
        End If

    End Sub
    ''' <summary>
    ''' In test mode, lists the stored duration and litres of the node's four vanes using the same
    ''' layout as the live vane output.
    ''' </summary>
    Private Sub Test_list_Node_vanes_Data(ByVal N As Short)
        Dim vanenb As Short
        Dim Status As Short
        Dim Alarm As Short


        If Test_Mode_CheckBox.Checked = True Then
            For V As Integer = 0 To 3
                vanenb = Node_vane(N, V + 1)
                RichTextBox2.AppendText((V + 1).ToString + "  " +
                                        "Dur=" + GlobalVariables.vanepar(vanenb).Vdur_C.ToString.PadLeft(3) +
                        "  Lit=" + GlobalVariables.vanepar(vanenb).Vlit_C.ToString.PadLeft(3) +
                       "  Stat=" + Status.ToString.PadLeft(2) + "." + Alarm.ToString & vbCrLf)
                RichTextBox2.ScrollToCaret()
            Next

        End If

    End Sub

    ''' <summary>
    ''' Runs the per-tick housekeeping: the start-up sequence, the redraw pacing, the node timeouts
    ''' and logging, and one transmit step chosen by Send_mode.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' 1 sec delay before retrieving time
        If start_delay < 121 Then
            ' The start counter stops after 121. At 15 it queues a broadcast time send
            ' (Send_Time_RFS = 3), and at 120 it logs the program start and staggers the node log
            ' counters.
            start_delay += 1
            If start_delay = 15 Then Send_Time_RFS = 3
            If start_delay = 120 Then
                Do_Node_text_log("WiFi Drip program start")
                do_log_now()

            End If
        End If


        If Prog_timout < 300 Then Prog_timout += 1
        If Show_net.Checked = True Then

            Refresh_Time += 1
            ' The network view is redrawn on request after more than two ticks, or unconditionally
            ' after more than ten.
            If (Refresh_Req = 1 And Refresh_Time > 2) Or Refresh_Time > 10 Then

                Refreshnet()
                Refresh_Time = 0
                Refresh_Req = 0
            End If
        End If
        ' Hides the stored-record count once its 20-tick timeout expires.
        If Stored_Records_textbox_timeout > 0 Then
            Stored_Records_textbox_timeout -= 1
            If Stored_Records_textbox_timeout = 0 Then Stored_Records_textbox.Visible = False
        End If

        ' Node communication timeout
        For R As Short = 1 To Maxnodes
            ' Once a node's network timeout runs out, its neighbour slots 0 to 12 are cleared so
            ' the map no longer shows stale links.
            If Node_netimeout(R) > 0 Then
                Node_netimeout(R) -= 1
                If Node_netimeout(R) = 0 Then
                    NeighbourIndex = 0
                    While NeighbourIndex <= 12
                        Node_nb(R, NeighbourIndex) = 0
                        NeighbourIndex = NeighbourIndex + 1
                    End While

                End If
            End If

            If Node_ComTimeout(R) > 0 Then
                Node_ComTimeout(R) -= 1
                If Node_ComTimeout(R) = 0 Then
                    If node_Box(R) IsNot Nothing Then

                        node_Box(R).BackColor = System.Drawing.Color.SkyBlue

                    End If
                End If

            End If

            ' While a node is heard, its log counter rises each tick. Passing parambox(8) minutes
            ' times 60 writes a node log entry and restarts the count.
            If Node_ComTimeout(R) > 0 Then
                Node_Log_timeout(R) += 1
                If Node_Log_timeout(R) > (parambox(8).Text * 60) Then
                    Node_Log_timeout(R) = 0
                    Do_Nodelog(R)
                End If

            End If

        Next

        ' data send scheduler timer overflow
        If Last_send_timeout < 10 Then Last_send_timeout += 1


        ' The counter stops at 10, and a send step is taken only when it is above 5.
        If Last_send_timeout > 5 Then
            Select Case Send_mode

                ' In idle mode, at most one transmission happens per tick, in priority order: a
                ' pending TX buffer, then a queued broadcast time send (kinds 1 to 3 differ only
                ' in the second argument), then one per-node time correction, otherwise a poll
                ' frame.
                Case 0

                    If Send_TXbuf_RFS > 1 Then
                        sent_TXbuff()
                        Rtb2_TXbuff()
                        Send_TXbuf_RFS = 0


                    ElseIf Send_Time_RFS = 1 Then
                        Send_time(0, 0)
                        Send_Time_RFS = 0

                    ElseIf Send_Time_RFS = 2 Then
                        Send_time(0, LDFIRFS + NEXTRFS)
                        Send_Time_RFS = 0
                    ElseIf Send_Time_RFS = 3 Then
                        Send_time(0, NEXTRFS)
                        Send_Time_RFS = 0

                    Else

                        ' node time adj
                        For R1 As Short = 1 To Maxnodes
                            ' Returning after one node spreads time corrections over several
                            ' ticks. Flag 1 comes from the clock check on node status answers, and
                            ' flag 2 sends with NEXTRFS.
                            If Node_Rtcrfs(R1) = 1 Then
                                Send_time(R1, 0)
                                Node_Rtcrfs(R1) = 0
                                Exit Sub
                            ElseIf Node_Rtcrfs(R1) = 2 Then
                                Send_time(R1, NEXTRFS)
                                Node_Rtcrfs(R1) = 0
                                Exit Sub
                            End If
                        Next

                        ' node next adj
                        TXbuff2(0) = Asc("%")
                        ' Builds the four-byte poll frame: %, length 4, Z, U.
                        TXbuff2(1) = 4
                        TXbuff2(2) = Asc("Z")
                        TXbuff2(3) = Asc("U")
                        sent_TXbuff2()


                    End If
                Case 1
                    Send_programm_Scheduler()
                Case 2, 3, 4
                    Send_parameters_Scheduler()
                Case 9
                    ' Mode 9 walks the Task list. Each tick, an entry of 2, 3 or 4 starts that
                    ' parameter scheduler and advances the pointer. Any other entry ends the list
                    ' and returns to idle mode. A pointer of 0 does nothing.
                    If Task_pnt > 0 Then
                        If Task(Task_pnt) = 2 Or Task(Task_pnt) = 3 Or Task(Task_pnt) = 4 Then

                            Init_param_Send_Scheduler(Task(Task_pnt))

                            Task_pnt += 1
                        Else
                            Task_pnt = 0
                            Send_mode = 0
                        End If
                    End If

            End Select

        End If


    End Sub

    ''' <summary>
    ''' Sets each node's log counter so that its first entry comes about 600 ticks after start, one
    ''' tick apart per node. For example, with parambox(8) = 15, R = 300, and node 3 starts at 297,
    ''' logging after 604 counted ticks.
    ''' </summary>
    Private Sub do_log_now()

        Dim N As Short
        Dim R As Short

        R = (parambox(8).Text * 60) - 600

        For N = 1 To Maxnodes
            Node_Log_timeout(N) = R - N

        Next
    End Sub
    ''' <summary>
    ''' Appends one line to the monthly VaneLog file for statuses that have a label. The line holds
    ''' the log time, the vane (MV for the master), the status text, the litres, the remaining
    ''' duration and the litres per minute.
    ''' </summary>
    Private Sub Do_Vanelog(ByVal V As Byte, ByVal vaneStatus As Byte) ' create a vane log

        Dim sLogfilename As String = Logs_dir & "\VaneLog_" & DateTime.Today.ToString("yyyy-MM") & ".TXT"

        Dim logWriter As IO.StreamWriter


        Dim DataString, StatusString, litstring, duration As String
        Dim litmin As Single

        Try

            ' File.AppendText also creates a missing file, so this test only chooses between two
            ' calls with the same effect.
            If Not IO.File.Exists(sLogfilename) Then
                logWriter = IO.File.CreateText(sLogfilename)
            Else

                logWriter = IO.File.AppendText(sLogfilename)

            End If


            DataString = " "
            StatusString = " "

            ' litres per minute calc
            Dim temp1, temp2 As Single

            ' The elapsed time is the start snapshot minus the current duration, because the
            ' duration counts down. For example, a start of 600, a current 300 and 50 litres give
            ' 3000 / 300 = 10.0 per minute. A zero or negative elapsed time yields 0.
            temp1 = GlobalVariables.vanepar(V).Vdur_S - GlobalVariables.vanepar(V).Vdur_C
            temp2 = GlobalVariables.vanepar(V).Vlit_C * 60
            If (temp1 > 0 And temp2 > 0) Then
                litmin = temp2 / temp1
            Else
                litmin = 0
            End If

            ' Statuses without a case here (for example 0, 4, 8 and 9) leave StatusString as a
            ' single space, so nothing is written.
            Select Case vaneStatus ' Check for new data

                Case 1 ' start
                    litmin = 0
                    StatusString = " START "

                Case 2 ' MAX LIT
                    StatusString = "  End  "

                Case 3 ' MAX TIME
                    StatusString = " MAXSTOP "
                Case 5
                    litmin = 0
                    StatusString = "   On  "
                Case 6
                    StatusString = "   OFF  "
                Case 7
                    litmin = 0
                    StatusString = "HUM NO START"
                Case 10
                    StatusString = " On/OFF ERR"
                Case 11
                    StatusString = "  < MIN   "
                Case 12
                    StatusString = "  > MAX   "

                Case 13
                    StatusString = " NO HUM CHC"

            End Select

            If StatusString > " " Then

                If GlobalVariables.vanepar(V).Vdur_C > 65520 Then
                    duration = "---"
                Else
                    duration = (min_sec(GlobalVariables.vanepar(V).Vdur_C, "0"))
                End If

                If Masterno = V Then
                    Vanename = "MV"
                Else
                    Vanename = V.ToString.PadLeft(2)
                End If

                litstring = Format(litmin, "0.0").PadLeft(4)
                ' A rate of zero, as forced for start, on and no-start lines, is printed blank.
                If litmin = 0 Then litstring = " "

                DataString = GlobalVariables.vanepar(V).Log_time + " | " +
                     Vanename + " |" +
                     StatusString.PadLeft(12) + "| " +
                     GlobalVariables.vanepar(V).Vlit_C.ToString.PadLeft(4) + " | " +
                               duration.PadLeft(5) + " | " +
                                 litstring

                logWriter.WriteLine(DataString)

                RichTextBox2.AppendText(DataString + vbCrLf)
                RichTextBox2.ScrollToCaret()

            End If

            logWriter.Close()


        Catch ex As System.IO.IOException

            ' Only IOException is caught, and it is reported in a message box. On that path the
            ' writer is not closed here.
            MessageBox.Show(ex.Message)

        End Try


    End Sub
    ''' <summary>
    ''' Appends a caller-supplied line to the same monthly vane log file that Do_Vanelog writes.
    ''' </summary>
    Private Sub Vane_log_next(ByVal VaneLogText As String) ' add a new line at the end of log file

        Dim sLogfilename As String = Logs_dir & "\VaneLog_" & DateTime.Today.ToString("yyyy-MM") & ".TXT"

        Dim logWriter As IO.StreamWriter

        ' Code that may produce an IOException.
        Try


            If Not IO.File.Exists(sLogfilename) Then
                logWriter = IO.File.CreateText(sLogfilename)
            Else

                logWriter = IO.File.AppendText(sLogfilename)

            End If

            logWriter.WriteLine(VaneLogText)
            logWriter.Close()


        Catch ex As System.IO.IOException

            MessageBox.Show(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Appends one line to the monthly HumLog file. The h and g humidity frames use this.
    ''' </summary>
    Private Sub Hum_log_next(ByVal message As String) ' add a new line at the end of log file

        Dim sLogfilename As String = Logs_dir & "\HumLog_" & DateTime.Today.ToString("yyyy-MM") & ".TXT"

        Dim logWriter As IO.StreamWriter

        ' Code that may produce an IOException.
        Try

            If Not IO.File.Exists(sLogfilename) Then
                logWriter = IO.File.CreateText(sLogfilename)
            Else

                logWriter = IO.File.AppendText(sLogfilename)

            End If

            logWriter.WriteLine(message)
            logWriter.Close()

        Catch ex As System.IO.IOException

            MessageBox.Show(ex.Message)

        End Try

    End Sub


End Class
