' Turns the stored programs into valve runs and transmits them to the nodes, and also draws the
' valve and node map and builds single valve on/off frames in TXbuff. Each program applies a start
' time and a percentage to a group's list of valve/duration pairs. Make_exelist spreads those runs
' over up to four parallel channels into the shared Exelist_* arrays. Update_node_progsteps must
' run after it, because it splits that list into per-node step tables (Node_Prg_*). The three
' view_list_* routines print these tables. Send_programm and Send_programm_Scheduler send the node
' tables four steps per packet through Send_NodeRec, and Node_state moves between 1 (ready) and 2
' (sent) as Last_program_Send and Send_program_Ack are called.
Imports System.IO, System.IO.Ports
Imports TelmeTra.TelmeTraCom
Imports TelmeTra.MODBUScom
Imports TelmeTra.TelmeTra_DataBase
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Global Variables"

    'Variables

#End Region
    ''' <summary>
    ''' Builds an eight-byte request in TXbuff for node usednn, with the command code in byte 6 and
    ''' VaneIndex in byte 7, and sets Send_TXbuf_RFS to 8, the number of bytes filled.
    ''' </summary>
    Private Sub Cmd_to_node(Cmd As Int16)
        TXbuff(0) = 3 : TXbuff(1) = 6 : TXbuff(2) = 0 : TXbuff(3) = usednn : TXbuff(4) = 2 : TXbuff(5) = 3 : TXbuff(6) = Cmd
        TXbuff(7) = VaneIndex : Send_TXbuf_RFS = 8
    End Sub
    ''' <summary>
    ''' Overwrites TXbuff indices 0 to 30 (31 bytes) with one value; callers use 0 for command
    ''' frames and &amp;HFF for program packets.
    ''' </summary>
    Private Sub clear_TXbuff(dat As Byte)
        For n As Integer = 0 To 30 : TXbuff(n) = dat : Next
    End Sub
    ''' <summary>
    ''' Builds the "open valve" frame (command 2 in byte 6) for valve Vn, with D seconds sent halved
    ''' as a little-endian 16-bit count in bytes 8 and 9.
    ''' </summary>
    Private Sub Turn_on_Vane(Vn As Int16, D As Int16)
        Dim Nodeb As Byte, Vaneb As Byte
        ' The buffer is zeroed first so bytes beyond the duration go out as 0. D is halved, so the
        ' node receives the duration in 2-second units.
        clear_TXbuff(0) : D = D / 2
        ' Vnode holds the node number in its tens and the valve output in its units digit, e.g.
        ' Vnode 32 gives node 3, valve 2.
        Nodeb = vanepar(Vn).Vnode / 10 : Vaneb = vanepar(Vn).Vnode Mod 10
        TXbuff(0) = 3 : TXbuff(1) = 24 : TXbuff(2) = 0 : TXbuff(3) = Nodeb : TXbuff(4) = 2 : TXbuff(5) = 3 : TXbuff(6) = 2 : TXbuff(7) = Vaneb
        ' Worked example: D = 600 halves to 300 = &H12C, giving byte 8 = &H2C and byte 9 = 1.
        TXbuff(8) = (D And &HFF&) : TXbuff(9) = (D And &HFF00&) / 256 : Send_TXbuf_RFS = 26 'Not_a_rep command
    End Sub
    ''' <summary>
    ''' Same frame layout as Turn_on_Vane with command 3 in byte 6 and no duration, so bytes 8
    ''' onward stay 0 from the clear.
    ''' </summary>
    Private Sub Turn_off_Vane(Vn As Int16)
        Dim Nodeb As Byte, Vaneb As Byte
        clear_TXbuff(0)
        Nodeb = vanepar(Vn).Vnode / 10 : Vaneb = vanepar(Vn).Vnode Mod 10
        TXbuff(0) = 3 : TXbuff(1) = 24 : TXbuff(2) = 0 : TXbuff(3) = Nodeb : TXbuff(4) = 2 : TXbuff(5) = 3 : TXbuff(6) = 3 : TXbuff(7) = Vaneb
        Send_TXbuf_RFS = 26 'Not_a_rep command
    End Sub
#Region "Draw Lines"
    ''' <summary>
    ''' Draws a yellow line from each visible valve control to the box of the node its Vnode points
    ''' at. Valves whose node is 0, at or above Maxnodes, or without a box get no line.
    ''' </summary>
    Private Sub Draw_vane_Lines()
        ' Drawing on a Graphics from CreateGraphics is not kept by the control, so these lines
        ' vanish on the next repaint and must be drawn again.
        Canvas = PictureBox1.CreateGraphics()
        Dim p As Pen = New Pen(Color.Yellow, 2)
        Dim node, vane_id As Int16

        For vane_id = 1 To Vane_no - 1
            If Vane(vane_id) IsNot Nothing Then
                If Vane(vane_id).Visible Then
                    LineStart = Vane(vane_id).Location
                    node = vanepar(vane_id).Vnode / 10
                    If node > 0 And node < Maxnodes Then
                        If node_Box(node) IsNot Nothing Then
                            LineEnd = node_Box(node).Location
                            ' Fixed pixel offsets (15 for the node box, 12 for the valve) move
                            ' both ends off the controls' top-left corners.
                            LineEnd.X = LineEnd.X + 15
                            LineEnd.Y = LineEnd.Y + 15
                            LineStart.X = LineStart.X + 12
                            LineStart.Y = LineStart.Y + 12
                            Canvas.DrawLine(p, LineStart, LineEnd)
                        End If
                    End If
                End If
            End If
        Next
        p.Dispose() : Canvas.Dispose()

    End Sub
    ''' <summary>
    ''' Draws an arrowed line from each shown node to each neighbour listed in Node_nb, coloured by
    ''' the matching Node_rs value. Nodes are shown when Node_show is 1 or when Show_net is checked.
    ''' </summary>
    Private Sub Draw_node_Lines()
        Canvas = PictureBox1.CreateGraphics()
        Canvas.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim myArrowPath As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath()
        ' The two short strokes form a V placed 20 to 26 units back along the line, and they are
        ' used as the pen's end cap, so each line ends in an arrowhead at the neighbour.
        myArrowPath.AddLine(New Point(0, -20), New Point(2, -26))
        myArrowPath.AddLine(New Point(0, -20), New Point(-2, -26))
        Dim myArrowCap = New Drawing2D.CustomLineCap(Nothing, myArrowPath)
        Dim p As Pen = New Pen(Color.White, 2)
        p.CustomEndCap = myArrowCap

        Dim started, node, dest, rs As Byte, node1 As Int16

        started = 0
        For node1 = 1 To Maxnodes
            If Node_show(node1) = 1 Or Show_net.Checked Then
                If node_Box(node1) IsNot Nothing Then
                    LineStart = node_Box(node1).Location : LineStart.X = LineStart.X + 5 : LineStart.Y = LineStart.Y + 5
                    ' Each node has neighbour slots 0 to 12. A slot whose entry is 0 or at least
                    ' Maxnodes draws nothing.
                    For dest = 0 To 12
                        node = Node_nb(node1, dest)
                        If node < Maxnodes Then
                            If node > 0 And node < Maxnodes And node_Box(node) IsNot Nothing Then
                                LineEnd = node_Box(node).Location : LineEnd.X = LineEnd.X + 25 : LineEnd.Y = LineEnd.Y + 25
                                rs = Node_rs(node1, dest)
                                ' Example: rs = 45 draws yellow, and rs = 0 draws cyan. Values
                                ' above 120 match no case, so the pen keeps the colour of the line
                                ' drawn before it (white for the first line).
                                Select Case rs
                                    Case 0 To 30 : p.Color = Color.Cyan
                                    Case 31 To 40 : p.Color = Color.LawnGreen
                                    Case 41 To 50 : p.Color = Color.Yellow
                                    Case 51 To 60 : p.Color = Color.Orange
                                    Case 61 To 70 : p.Color = Color.Red
                                    Case 71 To 80 : p.Color = Color.Magenta
                                    Case 81 To 90 : p.Color = Color.Blue
                                    Case 91 To 100 : p.Color = Color.Maroon
                                    Case 101 To 120 : p.Color = Color.Black
                                End Select
                                Canvas.DrawLine(p, LineStart, LineEnd)
                                started = 1
                            End If
                        End If
                    Next
                End If
            End If
        Next
        p.Dispose() : myArrowCap.Dispose() : myArrowPath.Dispose() : Canvas.Dispose()
        ' The colour legend is shown only when at least one neighbour line was drawn.
        If started = 0 Then
            ColorPanel.Visible = False
        Else : ColorPanel.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a JPG map, remembers its path in picturefile for load_Def_image, and
    ''' makes it the picture box background.
    ''' </summary>
    Private Sub load_image()
        Dim mapimage As System.Drawing.Bitmap, OpenFileDialog1 As New OpenFileDialog
        'Making FileOpen Panel to find the picture for the Farm
        OpenFileDialog1.Filter = " (*.jpg)|*.JPG"
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If OpenFileDialog1.FileName <> "" Then
                picturefile = OpenFileDialog1.FileName
                mapimage = New System.Drawing.Bitmap(OpenFileDialog1.FileName)
                ' The previous background bitmap is disposed before it is replaced, so its file
                ' handle and memory are released.
                If PictureBox1.BackgroundImage IsNot Nothing Then PictureBox1.BackgroundImage.Dispose()
                PictureBox1.BackgroundImage = mapimage
            End If
            If OpenFileDialog1.FileName <> "" Then FileClose(1)
        End If
    End Sub
    ''' <summary>
    ''' Reloads the remembered map file.
    ''' </summary>
    Private Sub load_Def_image()
        Dim mapimage As System.Drawing.Bitmap
        If picturefile IsNot Nothing Then
            ' Any failure while opening the file is swallowed, so the current background stays as
            ' it is.
            Try
                mapimage = New System.Drawing.Bitmap(picturefile)
                If PictureBox1.BackgroundImage IsNot Nothing Then PictureBox1.BackgroundImage.Dispose()
                PictureBox1.BackgroundImage = mapimage
            Catch ex As Exception
            End Try
        End If
    End Sub
#End Region

#Region "Save-Load-Save ..PRG"
    ''' <summary>
    ''' Saves the program under the chosen .prg path and makes that path the current Prog_File.
    ''' </summary>
    Private Sub ΣΩΣΙΜΟToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΣΩΣΙΜΟToolStripMenuItem.Click
        Dim myDocSaveDialog As New SaveFileDialog
        Dim path As String

        myDocSaveDialog.InitialDirectory = Progs_dir
        myDocSaveDialog.Filter = " (*.PRG)|*.prg"
        If myDocSaveDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            path = myDocSaveDialog.FileName
            If path <> "" Then
                Saveprogram(path)
                Prog_File = path
            End If
        End If
        ' The header is refreshed even when the dialog is cancelled. Prog_File changes only when a
        ' path was chosen.
        Rfsh_Header()
    End Sub
    Private Sub ΦΟΡΤΩΜΑToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΦΟΡΤΩΜΑToolStripMenuItem.Click
        Dim myDocOpnDialog As New OpenFileDialog
        Dim path As String

        myDocOpnDialog.InitialDirectory = Progs_dir
        myDocOpnDialog.Filter = " (*.PRG)|*.prg"
        If myDocOpnDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            path = myDocOpnDialog.FileName
            If path <> "" Then
                Loadprogram(path)
                Prog_File = path
            End If
        End If
        Rfsh_Header()
    End Sub
#End Region

    Private Sub ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem.Click
        Opendb()
    End Sub

    ''' <summary>
    ''' Each list button rebuilds both tables from the current programs before printing.
    ''' </summary>
    Private Sub List_per_Hour_Click(sender As Object, e As EventArgs) Handles List_per_Hour.Click
        Make_exelist()
        ' Update_node_progsteps zeroes Node_steps_verified, so a transmission started after
        ' viewing a list begins again from each node's first step.
        Update_node_progsteps()
        Programm_RichTextBox.Clear() : view_list_per_time()
    End Sub
    Private Sub List_per_Vane_Click(sender As Object, e As EventArgs) Handles List_per_Vane.Click
        Make_exelist()
        Update_node_progsteps()
        Programm_RichTextBox.Clear() : view_list_per_Vane()
    End Sub
    Private Sub List_per_Node_Click(sender As Object, e As EventArgs) Handles List_per_Node.Click
        Make_exelist()
        Update_node_progsteps()
        Programm_RichTextBox.Clear() : view_list_per_Node()
    End Sub

    ''' <summary>
    ''' Expands every program with a group above 0 into one list entry per valve run, giving its
    ''' start second, duration, group, channel count, Every and Day. n counts the entries, and the
    ''' result ends in Exelist_Size.
    ''' </summary>
    Public Sub Make_exelist()
        Dim group_id As Int16, vane_id As Int16, n As Int16
        Dim i As Integer, j As Integer, prg As Integer, min_time As Integer, dur As Integer
        Dim global_percent As Integer, per As Integer, pause As Integer
        Dim strtime As String, multi As String
        Dim nexttime As Long
        Dim every As Byte, Day As Byte
        Dim added_time(6) As Long

        Dim label_pause As Int16 = to_int(labeltxt(3), 0)
        Dim port_delay As Int16 = to_int(labeltxt(4), 0)
        ' The global percentage defaults to 100 when G_percent cannot be read, and the pause
        ' between runs defaults to 0 seconds.
        global_percent = to_int(G_percent, 100)
        pause = to_int(parambox(5).Text, 0) ' Seconds between pumps
        'Init Exe List 
        For i = 0 To 200 : Exelist_dur(i) = 0 : Next
        n = 0
        For prg = 0 To Wprograms.Count - 1
            group_id = Wprograms(prg).Ugroup
            If group_id > 0 Then
                per = Wprograms(prg).Dperc
                strtime = Wprograms(prg).time.ToString("HH:mm") : nexttime = GetSecs_hm(strtime)
                every = Wprograms(prg).Every
                Day = Wprograms(prg).Day
                ' Fills value with the group's pairs: even indices hold valve numbers and odd
                ' indices hold durations in seconds.
                Vstring_To_array(Grouppar(group_id).Vstring)
                multi = Grouppar(group_id).Multi
                ' Multi is the number of valves of the group that may run at once, held between 1
                ' and 4.
                If multi = 0 Then multi = 1
                If multi > 4 Then multi = 4
                ' Every channel starts free at the program's start second.
                For i = 0 To multi : added_time(i) = nexttime : Next
                For j = 0 To valuesize Step 2
                    vane_id = value(j)
                    dur = value(j + 1)
                    ' Worked example: a 600 s run with global 100% and program 50% gives 600 × 100
                    ' × 50 / 10000 = 300 s.
                    dur = dur * global_percent * per / 10000 'Total dur for interval * pecentage
                    ' Runs of 20 seconds or less after scaling are left out of the list.
                    If dur > 20 Then
                        min_time = 0
                        ' The run goes to the channel that frees up earliest, with ties going to
                        ' the lower index. Example: multi 2, start 21600, pause 10, three 300 s
                        ' runs give starts 21610, 21610 and 21920.
                        For i = 1 To multi - 1 : If added_time(min_time) > added_time(i) Then min_time = i
                        Next i
                        nexttime = added_time(min_time) + pause
                        added_time(min_time) = added_time(min_time) + dur + pause
                        If vanepar(vane_id).Sensor > 0 And vanepar(vane_id).Humidity > 0 Then
                        End If
                        Exelist_time(n) = nexttime
                        Exelist_vane(n) = vane_id
                        Exelist_dur(n) = dur
                        Exelist_Group(n) = group_id
                        Exelist_Mult(n) = multi
                        Exelist_Every(n) = every
                        Exelist_Day(n) = Day
                        n = n + 1
                    End If
                Next
            End If
        Next
        Exelist_Size = n
    End Sub
    ''' <summary>
    ''' Converts the execution list into per-node step tables. Each step stores start time, valve
    ''' output 1 to 4, valve number, duration, Day and Every. Every output 1 to 4 ends with at least
    ''' one step.
    ''' </summary>
    Public Sub Update_node_progsteps()
        Dim vane_id As Int16, Vaneb As Int16, Node As Int16, count As Int16
        Dim j As Integer, dur As Integer
        Dim Time As Long

        For Node = 0 To Maxnodes
            Node_steps_cnt(Node) = 0 : Node_steps_verified(Node) = 0
            Node_vane_steps(Node, 1) = 0 : Node_vane_steps(Node, 2) = 0 : Node_vane_steps(Node, 3) = 0 : Node_vane_steps(Node, 4) = 0
        Next
        ' The loop runs one index past the last entry. That slot's duration was zeroed by
        ' Make_exelist's clear (for lists under 201 entries), so the dur > 0 test skips it.
        For j = 0 To Exelist_Size
            Time = Exelist_time(j) : dur = Exelist_dur(j)
            ' vane_id is reused here for the valve's output digit on its node, while Exelist_vane
            ' keeps the valve number.
            vane_id = Exelist_vane(j) : Vaneb = vanepar(vane_id).Vnode : vane_id = Vaneb Mod 10 : Node = Vaneb / 10
            count = Node_steps_cnt(Node)
            ' A node keeps at most 80 real steps; further entries for it are dropped, as are steps
            ' of a valve whose valve digit is 0, which the node has no output for.
            If count < 80 Then
                If dur > 0 And vane_id > 0 Then
                    Node_Prg_time(Node, count) = Time : Node_Prg_vane(Node, count) = vane_id : Node_Prg_Vanno(Node, count) = Exelist_vane(j) : Node_Prg_dur(Node, count) = dur
                    Node_Prg_day(Node, count) = Exelist_Day(j)
                    Node_Prg_Every(Node, count) = Exelist_Every(j)
                    Node_vane_steps(Node, vane_id) = Node_vane_steps(Node, vane_id) + 1
                    count = count + 1 : Node_steps_cnt(Node) = count
                End If
            End If
        Next
        ' Each output with no real step gets one placeholder step appended after the real ones, so
        ' it always has an entry to receive.
        For Node = 1 To Maxnodes
            For vane_id = 1 To 4
                If Node_vane_steps(Node, vane_id) = 0 Then
                    Node_vane_steps(Node, vane_id) = 1
                    count = Node_steps_cnt(Node)
                    Node_steps_cnt(Node) = Node_steps_cnt(Node) + 1
                    ' When halved for sending, 131070 becomes 65535 and 32766 becomes 16383, which
                    ' Send_NodeRec sends as &HFFFF in the duration field.
                    Node_Prg_time(Node, count) = 131070 : Node_Prg_vane(Node, count) = vane_id
                    Node_Prg_Vanno(Node, count) = Node_vane(Node, vane_id) : Node_Prg_dur(Node, count) = 32766
                End If
            Next
            ' Node_steps_stored is the total the sender must deliver, placeholders included.
            Node_steps_stored(Node) = Node_steps_cnt(Node)
        Next
    End Sub
    ''' <summary>
    ''' Parses "valve/duration" pairs separated by any of / = _ or space into value; valuesize ends
    ''' as the last index filled. An empty string sets valuesize to -1, so no pair is read.
    ''' </summary>
    Private Sub Vstring_To_array(pairs As String)
        Dim i As Int16 : Dim SplitTheseStrings As String()
        Dim delimiters As Char() = {"/"c, "="c, "_"c, " "c}
        ' Runs of spaces are collapsed first, because Split on a space would otherwise produce
        ' empty tokens for Int32.Parse or GetSecs.
        While (InStr(1, pairs, "  ", vbBinaryCompare) <> 0)
            pairs = Replace(pairs, "  ", " ", , , vbBinaryCompare)
        End While
        pairs = Trim(pairs)
        If pairs <> "" Then
            SplitTheseStrings = pairs.Split(delimiters)
            i = 0 : For Each spt As String In SplitTheseStrings
                If i Mod 2 = 0 Then 'time
                    ' Even positions are read as whole numbers and used by Make_exelist as the
                    ' valve id. A non-numeric token throws here.
                    value(i) = Int32.Parse(spt)
                Else ' duration
                    value(i) = GetSecs(spt)
                End If
                i = i + 1
            Next : valuesize = i - 1
        Else
            valuesize = -1
        End If
        For i = 0 To valuesize : Debug.WriteLine(value(i)) : Next
    End Sub
    ''' <summary>
    ''' Lists runs grouped by valve number 1 to 90, printing the valve name only on its first run
    ''' and numbering its runs from 1.
    ''' </summary>
    Public Sub view_list_per_Vane()
        Programm_RichTextBox.Visible = True
        Programm_RichTextBox.AppendText(vbNewLine)
        Programm_RichTextBox.AppendText("      ΠΡΟΓΡΑΜΜΑ ΑΝΑ ΒΑΝΑ     " + vbNewLine)
        Programm_RichTextBox.AppendText("ΒΑΝΑ   ΒΗΜΑ  ΑΡΧΗ     ΔΙΑΡΚΕΙΑ " + vbNewLine)
        Programm_RichTextBox.AppendText("--------------------------------------" + vbNewLine)
        Dim vane_id As Int16, count As Byte, j As Integer, StartTS, DurationTS As TimeSpan
        For vane_id = 1 To 90
            count = 0
            For j = 0 To Exelist_Size - 1
                If vane_id = Exelist_vane(j) Then
                    count = count + 1 : StartTS = TimeSpan.FromSeconds(Exelist_time(j))
                    DurationTS = TimeSpan.FromSeconds(Exelist_dur(j))
                    If count = 1 Then
                        ' The valve matching Masterno is printed as MV instead of its number.
                        If Masterno = vane_id Then Vanename = "   MV" Else Vanename = vane_id.ToString.PadLeft(5)
                        Programm_RichTextBox.AppendText(vbNewLine)
                        Programm_RichTextBox.AppendText(Vanename)
                    Else
                        Programm_RichTextBox.AppendText("     ")
                    End If

                    Programm_RichTextBox.AppendText(count.ToString.PadLeft(4) + StartTS.ToString.PadLeft(11) + DurationTS.ToString.PadLeft(11) + vbNewLine)
                End If
            Next
        Next
        Programm_RichTextBox.AppendText(vbNewLine)
        Programm_RichTextBox.ScrollToCaret()
    End Sub
    ''' <summary>
    ''' Lists each node's stored steps in transmission order, placeholders included.
    ''' </summary>
    Public Sub view_list_per_Node()
        Programm_RichTextBox.Visible = True
        Programm_RichTextBox.AppendText(vbNewLine)
        Programm_RichTextBox.AppendText("      ΠΡΟΓΡΑΜΜΑ ΑΝΑ ΚΟΜΒΟ      " + vbNewLine)
        Programm_RichTextBox.AppendText("ΚΟΜΒΟΣ ΒΗΜΑ ΒΑΝΑ   ΑΡΧΗ      ΔΙΑΡΚΕΙΑ " + vbNewLine)
        Programm_RichTextBox.AppendText("--------------------------------------" + vbNewLine)
        Dim Node As Int16, step_cnt, count As Byte, vano As Int16, StartTS, DurationTS As TimeSpan
        For Node = 1 To Maxnodes - 1
            step_cnt = Node_steps_stored(Node)
            If step_cnt = 0 Then Continue For
            ' Real steps are stored before placeholders, so a first step at 131070 means the node
            ' has only placeholders and is skipped.
            If Node_Prg_time(Node, 0) = 131070 Then Continue For
            For count = 0 To step_cnt - 1
                vano = Node_Prg_Vanno(Node, count)
                If Masterno = vano Then Vanename = "    MV" Else Vanename = vano.ToString.PadLeft(6)
                DurationTS = TimeSpan.FromSeconds(Node_Prg_dur(Node, count))
                StartTS = TimeSpan.FromSeconds(Node_Prg_time(Node, count))
                If count = 0 Then Programm_RichTextBox.AppendText(Node.ToString.PadLeft(5)) Else Programm_RichTextBox.AppendText("     ")
                Programm_RichTextBox.AppendText((count + 1).ToString.PadLeft(4) + Vanename + StartTS.ToString.PadLeft(12) + DurationTS.ToString.PadLeft(11) + vbNewLine)
                Programm_RichTextBox.ScrollToCaret()
            Next
            Programm_RichTextBox.AppendText(vbNewLine)
        Next
    End Sub
    ''' <summary>
    ''' Prints the execution list in entry order with group, channel count, valve, Every, Day,
    ''' start, duration and end (start plus duration). Suspect fields are marked with # and the line
    ''' is written in red.
    ''' </summary>
    Public Sub view_list_per_time()
        Programm_RichTextBox.Visible = True
        Programm_RichTextBox.AppendText("                  ΑΝΑΛΥΤΙΚΟ ΠΡΟΓΡΑΜΜΑ " + vbNewLine)
        Programm_RichTextBox.AppendText(" ΟΜ. ΜΑΖΙ ΒΑΝΑ ΚΑΘΕ ΠΟΤΕ    ΑΡΧΗ      ΔΙΑΡΚΕΙΑ    ΤΕΛΟΣ " + vbNewLine)
        Programm_RichTextBox.AppendText("---------------------------------------------------------" + vbNewLine)
        Dim Group, vane_id, Vaneb, valve_digit, Multi, j As Int16
        Dim dur As Integer
        Dim Time As Long, lasttime As Long = 0 : Dim StartTS, DurationTS As TimeSpan
        Dim every, Day As Byte
        Dim x, z, y As String
        For j = 0 To Exelist_Size - 1
            Time = Exelist_time(j) : vane_id = Exelist_vane(j) : dur = Exelist_dur(j)
            Group = Exelist_Group(j) : Multi = Exelist_Mult(j)
            every = Exelist_Every(j) : Day = Exelist_Day(j)
            DurationTS = TimeSpan.FromSeconds(dur) : StartTS = TimeSpan.FromSeconds(Time)
            Vaneb = vanepar(vane_id).Vnode : valve_digit = Vaneb Mod 10 : x = " " : z = " " : y = " "
            ' A valve digit of 0 means the valve has no output on its node, so
            ' Update_node_progsteps drops it.
            If valve_digit = 0 Then z = "#" : Programm_RichTextBox.SelectionColor = Color.Red
            ' 540 minutes is 32400 s, which halves to 16200. That stays under 16383, the largest
            ' halved duration whose value times four fits the 16-bit field.
            If dur > (540 * 60) Or dur < 20 Then x = "#" : Programm_RichTextBox.SelectionColor = Color.Red
            ' lasttime keeps the latest start seen so far, so a run starting before any
            ' earlier-listed run is marked.
            If Time < lasttime Then y = "#" : Programm_RichTextBox.SelectionColor = Color.Red Else lasttime = Time
            If Masterno = vane_id Then Vanename = "  MV" Else Vanename = vane_id.ToString.PadLeft(4)
            Programm_RichTextBox.AppendText(Group.ToString.PadLeft(3) + " |" + Multi.ToString.PadLeft(2) + " |" + Vanename + z + "|" + every.ToString.PadLeft(3) + " |" + Day.ToString.PadLeft(3) + " |" + StartTS.ToString.PadLeft(10) + y + "|" + DurationTS.ToString.PadLeft(9) + x + "|" + (DurationTS + StartTS).ToString.PadLeft(10) + vbNewLine)
            Programm_RichTextBox.ScrollToCaret()
            ' The colour is reset so a red line does not carry over to the next one.
            Programm_RichTextBox.SelectionColor = Color.Black
        Next
    End Sub

    ''' <summary>
    ''' Forces a full resend: transmitted and verified counts go to 0, the tables are rebuilt, and
    ''' sending starts again.
    ''' </summary>
    Private Sub ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem.Click
        Dim Node As Byte
        For Node = 1 To Maxnodes
            Node_steps_transmited(Node) = 0 : Node_steps_verified(Node) = 0
        Next
        Make_exelist()
        Update_node_progsteps()
        Send_programm()
    End Sub
    Private Sub Send_programm_MenuItem_Click(sender As Object, e As EventArgs) Handles Send_programm_MenuItem.Click
        Send_programm()
    End Sub
    Private Sub Email_parameters_send_Button_Click(sender As Object, e As EventArgs) Handles Email_parameters_send_Button.Click
        Wifi_data_tomain()
    End Sub
    ''' <summary>
    ''' Prepares a transmission: builds the status panel with one row per node, marks nodes as
    ''' ready, and starts Send_mode 1 only if at least one node is included.
    ''' </summary>
    Private Sub Send_programm()
        Dim Nodecount As Byte, Node As Byte
        Send_progarm_panel.Visible = True : Programm_RichTextBox.Visible = False : Send_exit_Button.Enabled = False
        Prog_timout = 0
        Create_Node_row(0, 0, 4) : boxA(0).Text = "NODE" : boxB(0).Text = "STEPS" : boxC(0).Text = "SEND" : boxD(0).Text = " OK "
        Send_panel_title.Text = "ΑΠΟΣΤΟΛΗ ΠΡΟΓΡΑΜΜΑΤΟΣ"
        Nodecount = 0
        For Node = 1 To Maxnodes
            ' Only nodes with Node_ComTimeout above 0 are included, and all others are put in
            ' state 0 so the scheduler ignores them.
            If Node_ComTimeout(Node) > 0 Then
                ' Transmission resumes from the last acknowledged step instead of repeating steps
                ' already confirmed.
                Node_steps_transmited(Node) = Node_steps_verified(Node) : Node_state(Node) = 1
                Nodecount = Nodecount + 1 : Create_Node_row(Node, Nodecount, 4)
                boxA(Node).Text = Node : boxB(Node).Text = Node_steps_stored(Node) : boxC(Node).Text = Node_steps_transmited(Node) : boxD(Node).Text = Node_steps_verified(Node)
            Else
                Node_state(Node) = 0
            End If
        Next
        If Nodecount > 0 Then Node_cnt = 0 : Send_mode = 1 Else Send_progarm_panel.Visible = False
    End Sub
    ''' <summary>
    ''' Sends at most one packet per call. It walks round-robin from the node after the last one
    ''' served and picks the first node in state 1 that still has unconfirmed steps.
    ''' </summary>
    Private Sub Send_programm_Scheduler()
        Dim Node As Int16, Nodecount As Byte
        For Node = 1 To Maxnodes
            If Node_cnt = Maxnodes - 1 Then Node_cnt = 0
            Node_cnt = Node_cnt + 1
            If Node_state(Node_cnt) = 1 Then
                If Node_steps_stored(Node_cnt) > Node_steps_verified(Node_cnt) Then Send_NodeRec(Node_cnt) : Last_Dest = Node_cnt : Prog_timout = 0 : Exit Sub
            End If
        Next
        Nodecount = 0
        For Node = 1 To Maxnodes
            If Node_state(Node) > 0 And Node_steps_stored(Node) > Node_steps_verified(Node) Then Nodecount = 1
        Next
        ' Sending ends when no included node has unconfirmed steps. Nodes in state 2 still count,
        ' so this waits for their acknowledgements, and the exit button is enabled once
        ' Prog_timout passes 20.
        If Nodecount = 0 Then Send_mode = 0 : remove_Node_boxes() : Send_progarm_panel.Visible = False Else If Prog_timout > 20 Then Send_exit_Button.Enabled = True
    End Sub
    ''' <summary>
    ''' Records that the packet to Last_Dest went out and puts that node in state 2, so the
    ''' scheduler skips it until Send_program_Ack returns it to state 1.
    ''' </summary>
    Private Sub Last_program_Send()
        If boxC(Last_Dest).Text IsNot Nothing Then boxC(Last_Dest).Text = Node_steps_transmited(Last_Dest)
        Node_state(Last_Dest) = 2
    End Sub
    Private Sub Last_program_Nsend()
    End Sub
    ''' <summary>
    ''' Confirms the steps of the last packet: they become verified, the OK column updates, and the
    ''' node is ready for its next packet.
    ''' </summary>
    Private Sub Send_program_Ack(N As Byte)
        Node_steps_verified(N) = Node_steps_transmited(N)
        If boxD(N) IsNot Nothing Then boxD(N).Text = Node_steps_verified(N)
        Node_state(N) = 1
        ' sec_cnt is raised to one below Trans_Rate, and left alone if it is already higher.
        If sec_cnt < Trans_Rate - 1 Then sec_cnt = Trans_Rate - 1
    End Sub
    Private Sub Send_program_Nack(node As Byte)
    End Sub

    ''' <summary>
    ''' Builds one packet of up to four steps, starting at the first unconfirmed step of the node,
    ''' and sends it. Each step takes five bytes from byte 6 on.
    ''' </summary>
    Private Sub Send_NodeRec(Node As Byte)
        If Node_steps_stored(Node) = Node_steps_verified(Node) Then Exit Sub
        Dim j, i, timco, top As Integer
        Dim vane_id, hdur, ldur, step_cnt, start_pnt, end_pnt, packet_no As Byte
        step_cnt = 0 : top = 0
        end_pnt = Node_steps_stored(Node) : start_pnt = Node_steps_verified(Node)
        ' Steps go out in blocks of four, so starts 0, 4 and 8 give packet numbers 1, 2 and 3.
        packet_no = (start_pnt + 4) / 4
        ' Filling with &HFF makes the unused step slots of a short last packet read as all ones.
        clear_TXbuff(&HFF)
        TXbuff(0) = 3 : TXbuff(1) = 24 : TXbuff(2) = 0 : TXbuff(3) = Node : TXbuff(4) = 0
        TXbuff(5) = packet_no : j = 6
        top = start_pnt + 4 : If top > end_pnt Then top = end_pnt
        For step_cnt = start_pnt To top - 1
            ' Worked example: 300 s on output 2 gives 150 × 4 + 1 = 601 = &H259, sent as &H59,
            ' &H02. Start 21610 s halves to 10805 = &H2A35, sent as &H35, &H2A.
            timco = Node_Prg_dur(Node, step_cnt) / 2 : i = Node_Prg_time(Node, step_cnt) / 2
            vane_id = Node_Prg_vane(Node, step_cnt) - 1
            If timco = 16383 Then timco = &HFFFF Else timco = timco * 4 + vane_id
            ldur = timco And &HFF& : hdur = (timco And &HFF00&) / 256
            TXbuff(j + 0) = ldur : TXbuff(j + 1) = hdur
            TXbuff(j + 2) = i And &HFF& : TXbuff(j + 3) = (i And &HFF00&) / 256
            ' Day goes in the low nibble and Every in the high nibble, e.g. Day 3 and Every 2 give
            ' &H23.
            TXbuff(j + 4) = ((Node_Prg_day(Node, step_cnt) + Node_Prg_Every(Node, step_cnt) * 16) And 255)
            j = j + 5
        Next : Node_steps_transmited(Node) = step_cnt
        ' Bit 128 of the packet number marks the node's final packet. Bit 64 is added when this
        ' node carries the Masterno valve.
        If end_pnt = step_cnt Then TXbuff(5) = packet_no + 128 'Last_packet
        vane_id = vanepar(Masterno).Vnode / 10 : If Node = vane_id Then TXbuff(5) = TXbuff(5) + 64 'tell node Master
        sent_TXbuff()
        Rtb2_TXbuff()
    End Sub

    ''' <summary>
    ''' Sets up task codes 2 then 3, followed by 0, points Task_pnt at the first one, and switches
    ''' Send_mode to 9.
    ''' </summary>
    Private Sub Send_All_Vane_param()
        Task(1) = 2 : Task(2) = 3 : Task(3) = 0
        Task_pnt = 1 : Send_mode = 9
    End Sub

End Class
