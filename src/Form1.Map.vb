' Lays out the main window and draws its map of nodes and vanes on PictureBox1. The constructor
' sizes the shared per-node, per-vane and program arrays. The Load handler then builds the
' settings boxes, calls the loading, port and drawing routines in a fixed order, and sets the
' window size. Nodes appear as buttons and vanes as labels, each created on first need from
' vanepar, whose Vnode value packs a node number and a slot. A click on one of these controls
' stores its number in usednn, and the panel buttons pressed afterwards act on that stored number.
Imports System.IO.Ports
Imports System.IO
Imports Net_tools
Imports TelmeTra.GlobalVariables

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Node numbers run from 1 to Maxnodes. Every per-node array in New is given this upper bound,
    ''' so each has Maxnodes + 1 entries, and the loops here never use index 0.
    ''' </summary>
    Dim Maxnodes As Short = 50
    ''' <summary>
    ''' Upper bound of the second dimension of the Node_Prg_* step tables allocated in New.
    ''' </summary>
    Dim maxnodesteps As Integer = 90
    Dim Trans_Rate As Integer = 6  'tx byte/msec
    Dim ComTimeout_value As Integer = 650
    Dim Headertext As String = "WiFi-Drip 3710"
    Dim NEXTRFS As Integer = 16
    Dim LDFIRFS As Integer = 512
    Dim SESTRFS As Integer = 1024
    ''' <summary>
    ''' Width in pixels of the left text column. The picture box and panels are placed to its right,
    ''' and Form1_Resize gives the picture box the rest of the window width.
    ''' </summary>
    Dim Txtsiz As Short = 410
    Dim EnLoc As Integer = 0
    Dim newdat As Integer = 0
    Dim dpnt As Integer = 0

    Dim Wifipar(20) As String
    Dim Task(8) As Byte
    ''' <summary>
    ''' Set by Node_Click and Vane_Click. The humidity and vane-control buttons run later and act on
    ''' whatever number was stored last.
    ''' </summary>
    Dim usednn As Integer = 0  ' node or vane
    ''' <summary>
    ''' Node_Click sets 1 on a left click in location-adjust mode. Vane_Click sets 2 on a right
    ''' click, or on a left click in that mode.
    ''' </summary>
    Dim usedtype As Integer = 0  ' 1 node 2 vane  for locations change
    Dim value(50) As Integer
    Dim TXbuff(99) As Byte
    Dim TXbuff2(9) As Byte
    Dim RXbuff(99) As Byte


    Dim textbox(8) As TextBox
    Dim textbut(8) As Button

    ''' <summary>
    ''' The arrays are sized before InitializeComponent and Load, so every handler can index them.
    ''' ReDim bounds are inclusive, so node_Box(Maxnodes) gives slots 0 to 50.
    ''' </summary>
    Public Sub New()
        ReDim parambox(40), boxlabel(40), labeltxt(40)
        ReDim Vane(Vane_no), Vlit(Vane_no), VaneDurLabels(Vane_no), VaneNextLabels(Vane_no)
        ReDim node_Box(Maxnodes), Ninfo(Maxnodes), Node_Location(Maxnodes), Node_Sensor(Maxnodes), Node_netimeout(Maxnodes), Node_ComTimeout(Maxnodes), Node_show(Maxnodes)
        ReDim Node_steps_stored(Maxnodes), Node_steps_transmited(Maxnodes), Node_steps_verified(Maxnodes), Node_steps_cnt(Maxnodes), Node_state(Maxnodes), Node_battery(Maxnodes)
        ReDim Node_RTC(Maxnodes), Node_Next(Maxnodes), Node_Vers(Maxnodes), Node_Temp(Maxnodes), Node_Log_timeout(Maxnodes), Node_Rtcrfs(Maxnodes), Node_Humidity(Maxnodes)
        ReDim boxA(Maxnodes), boxB(Maxnodes), boxC(Maxnodes), boxD(Maxnodes)
        ' The second bound of 9 covers every slot value that Vnode Mod 10 can give, from 0 to 9.
        ReDim Node_vane_steps(Maxnodes, 9), Node_vane(Maxnodes, 9), Node_nb(Maxnodes, Maxnodes), Node_rs(Maxnodes, Maxnodes)
        ReDim Node_Prg_time(Maxnodes, maxnodesteps), Node_Prg_day(Maxnodes, maxnodesteps), Node_Prg_Every(Maxnodes, maxnodesteps), Node_Prg_vane(Maxnodes, maxnodesteps), Node_Prg_Vanno(Maxnodes, maxnodesteps), Node_Prg_dur(Maxnodes, maxnodesteps)
        ' The execution list holds 201 entries, indexes 0 to 200.
        ReDim Exelist_time(200), Exelist_vane(200), Exelist_dur(200), Exelist_Group(200), Exelist_Mult(200), Exelist_Every(200), Exelist_Day(200)
        InitializeComponent()
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' EnResize first allows any size from 800x600 to 2300x1700. The two lines after
        ' Load_initval then pin both limits to the current Size, which freezes the window at that
        ' size.
        EnResize()
        create_text_boxes()

        Load_initval()

        MaximumSize = Size
        MinimumSize = Size

        Me.Text = Headertext

        ' The picture box starts just right of the text column, at x = Txtsiz + 4 = 414.
        PictureBox1.Location = New Point(Txtsiz + 4, 27)
        Dim point1 As Point = PictureBox1.Location

        What_Button.Location = New Point(Txtsiz + 4, What_Button.Location.Y)
        ColorPanel.Location = New Point(point1.X + point1.Y + 3)

        Normal_Panel.Location = New Point(Txtsiz - 75, 27)
        Send_progarm_panel.Location = New Point(Txtsiz + 9, 32)
        Settings_panel.Location = New Point(Txtsiz + 9, 32)
        Position_panel.Visible = False
        Position_panel.Location = New Point(4, 27)
        Net_Panel.Location = New Point(4, 27)


        ' point1 starts at the picture box origin (414,27) and becomes (434,37), so the program
        ' text box sits slightly inside the picture area and is 20 pixels shorter than it.
        point1.X += 20
        point1.Y += 10
        RichTextBox2.Width = Txtsiz
        Title_RichTextBox.Width = Txtsiz
        Programm_RichTextBox.Width = 610
        Programm_RichTextBox.Height = PictureBox1.Height - 20
        Programm_RichTextBox.Location = point1
        Programm_RichTextBox.Visible = False
        Programm_RichTextBox.Font = New Font("Lucida Console", 12, FontStyle.Regular, GraphicsUnit.Point, CType(161, Byte))
        Technician = False


        Send_progarm_panel.Visible = False
        Vane_control_Panel.Visible = False
        Password_Panel.Visible = False
        Password_Panel.Location = New Point(212, 128)


        Stored_Records_textbox.Visible = False
        LoadImageToolStripMenuItem.Visible = False

        ColorPanel.Visible = False


        ' Message_Box is built in code and added hidden. The exit menu shows it for its countdown.
        Message_Box = New TextBox
        Message_Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Message_Box.Location = New System.Drawing.Point(4, 27)
        Message_Box.Multiline = True
        Message_Box.Name = "Message_Box"
        Message_Box.ReadOnly = True
        Message_Box.Size = New System.Drawing.Size(293, 120)
        Message_Box.TabIndex = 15
        Message_Box.Text = "message"
        Message_Box.TextAlign = HorizontalAlignment.Center
        Me.Controls.Add(Message_Box)
        Message_Box.Visible = False

        Sub_panels_off()

        LoadImageToolStripMenuItem.Visible = False
        Hum_Set_Panel.Visible = False

        ' All three folders sit under the current working directory, not under the executable's
        ' folder.
        Progs_dir = My.Computer.FileSystem.CurrentDirectory & "\PROGRAMMS"
        Logs_dir = My.Computer.FileSystem.CurrentDirectory & "\LOGS"
        Init_dir = My.Computer.FileSystem.CurrentDirectory & "\INI"


        ' CreateDirectory leaves existing folders alone. Any failure is only shown in a message
        ' box, and loading goes on.
        Try

            My.Computer.FileSystem.CreateDirectory(Progs_dir)
            My.Computer.FileSystem.CreateDirectory(Logs_dir)
            My.Computer.FileSystem.CreateDirectory(Init_dir)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


        SerialPort_Error = 0

        Loadprogram(Prog_File)

        ' parambox(2) is the "Master Vane No" box made by create_text_boxes, so that call must
        ' come first. Its text becomes Masterno, which Add_new_vane and Vane_Click compare vane
        ' numbers against.
        Masterno = parambox(2).Text

        nodes_Vane_update()  'node vane still did not exist

        Make_exelist()

        Update_node_progsteps()

        OpenComPort()
        Rfsh_Header()
        Refreshnet()

        ' Characters 0, 2, 5 and 6 of the saved string are joined. For example, a 7-character
        ' "abcdefg" gives "acfg". Strings of 6 characters or fewer leave Password_text unchanged.
        If Password_save.Length > 6 Then Password_text = Password_save.Substring(0, 1) & Password_save.Substring(2, 1) & Password_save.Substring(5, 2)

        check_password("1367")
        start_delay = 0 ' unlock show measurments in graph during ini

        nodes_Vane_update()  'shuld be call again to load steps

    End Sub
    ''' <summary>
    ''' Each labeltxt entry is a digit, a space and a caption. Only entries longer than five
    ''' characters get a text box and a label, so placeholders such as "6 " or "0 Bt" leave gaps in
    ''' the numbering. The leading digit is not read here.
    ''' </summary>
    Private Sub create_text_boxes()
        Dim i As Integer
        Dim yl As Integer, x As Integer, str As String, lenh As Integer

        Dim w1 As Integer = 40, box_tx As Byte = 3
        yl = 55 : x = box_tx
        '-------------------------------------
        labeltxt(1) = "6 "
        labeltxt(2) = "6 Master Vane No"
        labeltxt(3) = "6 Master pre-open"
        labeltxt(4) = "9 Master after-close"

        labeltxt(5) = "9 Vane open delay"
        labeltxt(6) = "9 Vane Data Rate Sec"
        labeltxt(7) = "9 Node data Rate Min"
        labeltxt(8) = "9 Node Log Rate  "

        labeltxt(9) = "9 Humidity Measure Rate Min "
        labeltxt(10) = "0 Humidity Sensor Time  Sec/10"

        labeltxt(11) = "0 Bt"
        labeltxt(12) = "0 "
        labeltxt(13) = "0 "
        labeltxt(14) = "0 "
        labeltxt(15) = "0 "
        labeltxt(16) = "0 "
        labeltxt(17) = "0 "

        labeltxt(18) = "3 "
        labeltxt(19) = "3 "
        labeltxt(20) = "3 Battery minimum "
        labeltxt(21) = "0 Wi Fi name"

        labeltxt(22) = "0 Wi Fi password "
        labeltxt(23) = "0 "
        labeltxt(24) = "0 "

        labeltxt(25) = "0 Παραλήπτης 1"
        labeltxt(26) = "0 Παραλήπτης 2"
        labeltxt(27) = "0 Παραλήπτης 3"

        labeltxt(28) = "3 "
        labeltxt(29) = "3 "
        labeltxt(30) = "3 "
        labeltxt(31) = "3 "

        labeltxt(32) = "1 Θέμα email"
        labeltxt(33) = "1 Περιγραφή  'STOP'"
        labeltxt(34) = "1 Περιγραφή  'LESS'"
        labeltxt(35) = "1 Περιγραφή  'MORE'"
        labeltxt(36) = "1 Πρόβλημα σε Vave on/off"

        labeltxt(37) = "3 "
        labeltxt(38) = "3 "
        labeltxt(39) = "3 "
        labeltxt(40) = "3 "

        ' yl grows by 24 before each box, so the first column starts at y 79. At i = 20 a second
        ' column starts 330 pixels to the right with yl reset to 30, which puts box 20 at y 54.
        ' From box 21 on, boxes are 222 wide and left-aligned for text; earlier ones are 40 wide
        ' and right-aligned.
        For i = 1 To 40
            If i = 20 Then yl = 30 : x = x + 330
            If i = 21 Then w1 = 222
            str = labeltxt(i) : lenh = 0 : If str IsNot Nothing Then lenh = str.Length
            If lenh > 5 Then
                yl = yl + 24
                parambox(i) = New TextBox  '----gam to jara k to labels
                parambox(i).Size = New System.Drawing.Size(w1, 23)
                parambox(i).Location = New System.Drawing.Point(x, yl)
                parambox(i).Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
                parambox(i).Name = "Par" & i
                If i < 21 Then parambox(i).TextAlign = HorizontalAlignment.Right Else parambox(i).TextAlign = HorizontalAlignment.Left
                Settings_panel.Controls.Add(parambox(i))

                boxlabel(i) = New System.Windows.Forms.Label
                boxlabel(i).Location = New Point(x + w1 + 3, yl + 2)
                boxlabel(i).Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
                boxlabel(i).Name = "lab" & i
                boxlabel(i).Size = New System.Drawing.Size(260, 20)
                ' The caption is the two-digit index plus the text after the prefix. For example,
                ' "9 Vane open delay" at i = 5 becomes "05  Vane open delay".
                boxlabel(i).Text = Format(i, "00") & "  " & labeltxt(i).Substring(2, lenh - 2)
                Settings_panel.Controls.Add(boxlabel(i))

            End If

        Next


    End Sub
    ''' <summary>
    ''' Shows a countdown from 10 to 1 with wait(1000) between steps. SerialPort_Error is set to 2
    ''' before the countdown starts. Me.Close then raises FormClosing, which saves the ini file and
    ''' closes the port.
    ''' </summary>
    Private Sub ΕΞΟΔΟΣToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΕΞΟΔΟΣToolStripMenuItem.Click
        Dim i As Integer

        Me.Message_Box.Visible = True
        SerialPort_Error = 2
        For i = 10 To 1 Step -1
            Message_Box.Text = vbNewLine & "ΤΟ ΠΡΟΓΡΑΜΜΑ ΘΑ ΚΛΕΙΣΕΙ ΣΕ:" & vbNewLine & i & "  ΔΕΥΤΕΡΟΛΕΠΤΑ"
            wait(1000)
        Next
        Me.Close()

    End Sub
    ''' <summary>
    ''' Runs on every close path, the exit menu included. It writes Telmetra.ini to the current
    ''' directory before the port is closed.
    ''' </summary>
    Private Sub Form1_close(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveiniFile(My.Computer.FileSystem.CurrentDirectory & "\Telmetra.ini")

        CloseComPort()

    End Sub
    ''' <summary>
    ''' The picture box gets the width left after the text column, minus 23. For example, a
    ''' 1200-wide window gives 1200 - 410 - 23 = 767. RichTextBox2 stretches to 42 pixels above the
    ''' bottom edge.
    ''' </summary>
    Private Sub Form1_Resize(aSender As Object,
                    anEvent As EventArgs) Handles MyBase.Resize

        PictureBox1.Width = (Me.Width - Txtsiz - 23)
        PictureBox1.Height = (Me.Height - 70)
        RichTextBox2.Height = (Me.Height - RichTextBox2.Location.Y - 42)
        Debug.WriteLine(Me.Width & " " & Me.Height)
    End Sub
    ''' <summary>
    ''' Sets the size range used until Form1_Load pins the limits. It also resets Name and Text;
    ''' Load later replaces Text with Headertext.
    ''' </summary>
    Private Sub EnResize()
        MaximumSize = New Size(2300, 1700)
        MinimumSize = New Size(800, 600)

        Name = "Form1"
        Text = "Form1"
    End Sub
    Private Sub Sub_panels_off()
        Net_Panel.Visible = False
        Settings_panel.Visible = False
    End Sub
    ''' <summary>
    ''' Gives a title such as "WiFi-Drip 3710   (prog.txt)  (&lt;Porta&gt;)", with the program file
    ''' name only, without its folder.
    ''' </summary>
    Private Sub Rfsh_Header()
        Dim info As String = System.IO.Path.GetFileName(GlobalVariables.Prog_File)
        Me.Text = Headertext & "   (" & info & ")  (" & Porta & ")"
    End Sub
    ''' <summary>
    ''' A click on any of the six display checkboxes redraws the whole map, not just the part that
    ''' changed.
    ''' </summary>
    Private Sub Do_refresh(sender As Object, e As MouseEventArgs) Handles Show_nodes.MouseClick,
        Show_vanes.MouseClick, Show_Lines.MouseClick, Show_net.MouseClick, Show_next.MouseClick, Show_info.MouseClick
        Refreshnet()
    End Sub
    ''' <summary>
    ''' The humidity option calls Restore_text instead of redrawing the map.
    ''' </summary>
    Private Sub Show_humidity_CheckedChanged(sender As Object, e As EventArgs) Handles Show_humidity.CheckedChanged

        Restore_text()
    End Sub


    ''' <summary>
    ''' The order matters. The background is reloaded, the controls are placed and shown, and the
    ''' box is repainted; only then are vane and node lines drawn, so they are drawn after that
    ''' repaint. Vane lines also need Show_vanes checked.
    ''' </summary>
    Private Sub Refreshnet()

        load_Def_image()

        wait(200)  ' short delay

        Show_nodes_and_vanes()
        PictureBox1.Refresh()
        wait(100) ' let locations rfs
        If Show_Lines.Checked And Show_vanes.Checked Then
            Draw_vane_Lines()
        End If
        If Show_nodes.Checked Then Draw_node_Lines()
    End Sub
    ''' <summary>
    ''' Walks vanes 1 to Vane_no - 1 and creates any missing node or vane controls. It then sets
    ''' their visibility from the Show_* checkboxes; positions are not recomputed.
    ''' </summary>
    Private Sub Show_nodes_and_vanes()
        Dim n, v, k As Short
        Dim count_vanes As Short = 0
        Dim count_nodes As Short = 2

        ' The gate, node 1, always gets a box first, at placement slot 1. Other new nodes
        ' therefore count from 2.
        If node_Box(1) Is Nothing Then Add_new_node_Box(1, 1)  ' gate

        For v = 1 To Vane_no - 1
            ' Vnode packs a node number and a slot. For example, Vnode 32 gives node 3 and slot 2.
            n = vanepar(v).Vnode / 10  '  nodes and vanes
            k = vanepar(v).Vnode Mod 10

            ' A Vnode below 10 gives node 0 and is skipped, as are node numbers of Maxnodes or
            ' more. Such vanes get no controls at all.
            If n > 0 And n < Maxnodes Then
                If node_Box(n) Is Nothing Then Add_new_node_Box(n, count_nodes) : count_nodes += 1

                If Show_nodes.Checked Then
                    node_Box(n).Visible = True
                    If Show_info.Checked Then
                        ' Info labels are touched only for nodes above 1, because Add_new_node_Box
                        ' creates them only for those nodes.
                        If n > 1 Then Ninfo(n).Location = New Point(Node_Location(n).X, Node_Location(n).Y + 30)
                        If n > 1 Then Ninfo(n).Visible = True
                    ElseIf n > 1 Then
                        Ninfo(n).Visible = False
                    End If
                Else   ''--- don't show nodes & info (net  17/2/18)
                    node_Box(n).Visible = False
                    If n > 1 Then Ninfo(n).Visible = False
                End If

                ' Slots 0 to 4 get vane controls. Slot 0 creates them but hides all four labels.
                ' Slots 5 and up create nothing here.
                If k < 5 Then
                    If Vane(v) Is Nothing Then Add_new_vane(v, count_vanes) : count_vanes += 1
                    If k = 0 Then
                        Vane(v).Visible = False : Vlit(v).Visible = False : VaneDurLabels(v).Visible = False : VaneNextLabels(v).Visible = False
                    Else

                        If Show_vanes.Checked Then
                            Vane(v).Visible = True
                            If Show_info.Checked Then

                                ' The info labels stack under the vane at offsets of 25, 39 and
                                ' 53. For example, a vane at (100,60) puts them at (95,85),
                                ' (95,99) and (95,113).
                                VaneDurLabels(v).Location = New Point(Vane(v).Location.X - 5, Vane(v).Location.Y + 25)
                                Vlit(v).Location = New Point(Vane(v).Location.X - 5, Vane(v).Location.Y + 39)
                                VaneNextLabels(v).Location = New Point(Vane(v).Location.X - 5, Vane(v).Location.Y + 39 + 14)
                                VaneDurLabels(v).Visible = True
                                Vlit(v).Visible = True

                                ' This overrides the line above: Vlit is shown only when PpLit is
                                ' nonzero.
                                If vanepar(v).PpLit = 0 Then Vlit(v).Visible = False Else Vlit(v).Visible = True

                                If Show_next.Checked Then
                                    ' The master vane never shows a next-program label, even with
                                    ' Show_next checked.
                                    If Not v = Masterno Then VaneNextLabels(v).Visible = True
                                Else
                                    VaneNextLabels(v).Visible = False
                                End If

                            Else ''--- don't show vanes & info (vane)

                                Vlit(v).Visible = False
                                VaneDurLabels(v).Visible = False
                                VaneNextLabels(v).Visible = False
                            End If

                        Else ''--- don't show vanes & their info (vane)
                            Vane(v).Visible = False
                            Vlit(v).Visible = False
                            VaneDurLabels(v).Visible = False
                            VaneNextLabels(v).Visible = False
                        End If
                    End If
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Treats a stored location of (0,0) as unset and places the box at 5*P on both axes; for
    ''' example, P = 3 gives (15,15). That default is written back to Node_Location, so later
    ''' refreshes reuse it. The button text is the node number, which Node_Click reads back, so it
    ''' must stay numeric.
    ''' </summary>
    Private Sub Add_new_node_Box(n As Integer, P As Integer)

        ' nooo  gate exi n=1
        If Node_Location(n).X = 0 And Node_Location(n).Y = 0 Then
            Node_Location(n).X = 5 * P
            Node_Location(n).Y = 5 * P

        End If

        node_Box(n) = New Button
        node_Box(n).BackColor = Color.SkyBlue
        If n = 1 Then node_Box(n).BackColor = Color.Blue
        node_Box(n).FlatStyle = FlatStyle.Popup

        node_Box(n).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        node_Box(n).Margin = New System.Windows.Forms.Padding(0)
        node_Box(n).TabIndex = 1
        node_Box(n).Size = New Size(29, 29)
        node_Box(n).Location = Node_Location(n)
        node_Box(n).Name = "Node" & n
        node_Box(n).Text = n

        AddHandler node_Box(n).MouseDown, AddressOf Node_Click
        PictureBox1.Controls.Add(node_Box(n))

        If n > 1 Then
            Ninfo(n) = New Label
            Ninfo(n).BackColor = Color.White
            Ninfo(n).Font = New System.Drawing.Font("Arial", 8.0!)
            Ninfo(n).Location = New Point(Node_Location(n).X, Node_Location(n).Y + 30)
            Ninfo(n).Name = "Ninfo" & n
            Ninfo(n).Size = New Size(29, 13)
            Ninfo(n).TabIndex = 13
            Ninfo(n).Text = 0
            Ninfo(n).TextAlign = ContentAlignment.MiddleRight
            PictureBox1.Controls.Add(Ninfo(n))
            Ninfo(n).Visible = True
        End If

        node_Box(n).Visible = True

    End Sub
    ''' <summary>
    ''' A (0,0) location is treated as unset: x becomes 5*P and y becomes 20 + 5*n. For example,
    ''' vane 7 created third (P = 2) lands at (10,55). The master vane shows "MV" instead of its
    ''' number, so Vane_Click maps that text back to Masterno. The three info labels are created
    ''' here, and Show_nodes_and_vanes sets their visibility and positions.
    ''' </summary>
    Private Sub Add_new_vane(n As Integer, P As Integer)

        '-----------  new one
        ' nooo  gate exi n=1
        If vanepar(n).Location.X = 0 And vanepar(n).Location.Y = 0 Then
            vanepar(n).Location.X = 5 * P
            vanepar(n).Location.Y = 20 + n * 5

        End If

        Vane(n) = New Label
        Vane(n).BackColor = Color.LimeGreen
        Vane(n).BorderStyle = BorderStyle.FixedSingle
        Vane(n).Font = New System.Drawing.Font("Arial Rounded MT Bold", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Vane(n).Location = vanepar(n).Location
        Vane(n).TabIndex = 1
        Vane(n).Size = New Size(24, 24)
        Vane(n).Name = "Vane" & n
        ' This replaces the "Vane" & n name set on the line above, leaving the plain number.
        Vane(n).Name = n
        Vane(n).Text = n

        If n = Masterno Then
            Vane(n).Text = "MV"
            Vane(n).Size = New Size(34, 22)
            Vane(n).BackColor = Color.Gold
        End If
        Vane(n).TextAlign = ContentAlignment.MiddleCenter
        AddHandler Vane(n).Click, AddressOf Vane_Click
        PictureBox1.Controls.Add(Vane(n))

        Vlit(n) = New Label
        Vlit(n).BackColor = Color.White
        Vlit(n).Font = New System.Drawing.Font("Arial", 8.0!)
        Vlit(n).Name = "Vlit" & n
        Vlit(n).Size = New System.Drawing.Size(34, 13)
        Vlit(n).TabIndex = 13
        Vlit(n).Text = 0

        Vlit(n).TextAlign = ContentAlignment.MiddleRight
        PictureBox1.Controls.Add(Vlit(n))
        ' vane dur 
        VaneDurLabels(n) = New Label
        VaneDurLabels(n).BackColor = Color.White
        VaneDurLabels(n).Font = New System.Drawing.Font("Arial", 8.0!)
        VaneDurLabels(n).Name = "VDur" & n
        VaneDurLabels(n).Size = New System.Drawing.Size(34, 13)
        VaneDurLabels(n).TabIndex = 13
        VaneDurLabels(n).Text = 0
        VaneDurLabels(n).TextAlign = ContentAlignment.MiddleRight
        PictureBox1.Controls.Add(VaneDurLabels(n))

        '-- vane next programm
        VaneNextLabels(n) = New Label
        VaneNextLabels(n).BackColor = Color.White
        VaneNextLabels(n).Font = New System.Drawing.Font("Lucida Sans Typewriter", 6.7!)
        VaneNextLabels(n).Name = "VNxt" & n
        VaneNextLabels(n).Size = New System.Drawing.Size(34, 24)
        VaneNextLabels(n).TextAlign = ContentAlignment.MiddleCenter
        VaneNextLabels(n).Visible = False
        PictureBox1.Controls.Add(VaneNextLabels(n))

    End Sub
    ''' <summary>
    ''' The node number comes from the button text. Right click opens the humidity panel or sends
    ''' command 8. Left click either marks the node for moving or toggles Node_show and redraws.
    ''' Middle click sets Node_Rtcrfs to 2.
    ''' </summary>
    Private Sub Node_Click(sender As Object, e As MouseEventArgs)
        Dim HP As Point

        Saveopt = sender.text
        usednn = Saveopt
        If e.Button = MouseButtons.Right Then

            If Set_Hum_Sensor.Checked Then

                Hum_Set_Panel.Visible = True

                ' If the panel would run past the bottom of the picture box, its bottom edge is
                ' aligned with the box's bottom. Otherwise its top matches the node's top.
                If node_Box(usednn).Location.Y + Hum_Set_Panel.Height > PictureBox1.Height Then
                    HP.Y = PictureBox1.Location.Y + PictureBox1.Height - Hum_Set_Panel.Height
                Else
                    HP.Y = PictureBox1.Location.Y + node_Box(usednn).Location.Y + 1
                End If
                ' The panel goes 30 pixels right of the node when it fits inside the picture
                ' width. Otherwise it goes to the node's left, 4 pixels from it.
                If node_Box(usednn).Location.X + 28 + Hum_Set_Panel.Width < PictureBox1.Width Then
                    HP.X = PictureBox1.Location.X + node_Box(usednn).Location.X + 30
                Else
                    HP.X = PictureBox1.Location.X + node_Box(usednn).Location.X - Hum_Set_Panel.Width - 4
                End If
                Hum_Set_Panel.Location = HP

            Else
                Cmd_to_node(8)
            End If
        ElseIf e.Button = MouseButtons.Left Then
            If Loc_adj_CheckBox.Checked Then
                node_Box(usednn).BackColor = Color.Yellow
                usedtype = 1
            Else
                ' Node_show flips between 0 and 1, and the map is redrawn at once.
                If Node_show(usednn) = 1 Then Node_show(usednn) = 0 Else Node_show(usednn) = 1

                Refreshnet()
            End If
        ElseIf e.Button = MouseButtons.Middle Then
            Node_Rtcrfs(usednn) = 2

        End If

    End Sub
    ''' <summary>
    ''' The humidity panel was opened by a right click in Node_Click, which left the node number in
    ''' usednn. These four buttons pass codes 4 to 7 to Cmd_to_node.
    ''' </summary>
    Private Sub Hum_panel_off_Click(sender As Object, e As EventArgs) Handles Do_measr.Click
        Cmd_to_node(4)

    End Sub
    Private Sub Hum_panel_exit_Click(sender As Object, e As EventArgs) Handles Hum_exit.Click
        Hum_Set_Panel.Visible = False
        Cmd_to_node(5)
    End Sub
    Private Sub Hum_00_Click(sender As Object, e As EventArgs) Handles HumidityLowButton.Click
        Cmd_to_node(6)
    End Sub
    Private Sub Hum_100_Click(sender As Object, e As EventArgs) Handles HumidityHighButton.Click
        Cmd_to_node(7)
    End Sub
    ''' <summary>
    ''' v is the vane number as text, with "MV" replaced by Masterno. Right click places
    ''' Vane_control_Panel beside the vane. Other clicks hide that panel and, in location-adjust
    ''' mode, mark the vane yellow.
    ''' </summary>
    Private Sub Vane_Click(sender As Object, e As MouseEventArgs)
        Dim v As String
        Dim HP As Point

        v = sender.text
        If v = "MV" Then v = Masterno
        usednn = v

        If sender.text = "MV" Then usednn = Masterno Else usednn = sender.text
        If e.Button = MouseButtons.Right Then
            Vane_control_Panel.Visible = True
            ' The vane panel's top always matches the vane's top. Unlike the humidity panel, it is
            ' not clamped to the picture box height.
            HP.Y = PictureBox1.Location.Y + Vane(v).Location.Y + 1
            If Vane(v).Location.X + 28 + Vane_control_Panel.Width < PictureBox1.Width Then
                HP.X = PictureBox1.Location.X + Vane(v).Location.X + 30
            Else
                HP.X = PictureBox1.Location.X + Vane(v).Location.X - Vane_control_Panel.Width - 4
            End If
            Vane_control_Panel.Location = HP
            usedtype = 2   ' only vane=2
            Debug.WriteLine("sender  " & usednn)
        Else
            Vane_control_Panel.Visible = False
            usednn = v

            If Loc_adj_CheckBox.Checked Then
                Vane(usednn).BackColor = Color.Yellow
                usedtype = 2
            End If

        End If

    End Sub
    Private Sub VCP_Vave_off_Click(sender As Object, e As EventArgs) Handles VCP_Vave_off.Click
        Turn_off_Vane(usednn)
        Vane_control_Panel.Visible = False
    End Sub


    Private Sub VCP_Vave_on_Click(sender As Object, e As EventArgs) Handles VCP_Vave_on.Click
        Dim xx As Short
        xx = to_int(VCP_Vave_on_time.Text, 0)
        ' Times from 1 to 19 are raised to 20, and the box shows the change. Zero or less, and
        ' a box that holds no whole number, which counts as 0, are passed on unchanged.
        If xx > 0 And xx < 20 Then xx = 20 : VCP_Vave_on_time.Text = 20
        Turn_on_Vane(usednn, xx)
        Vane_control_Panel.Visible = False
    End Sub
    Private Sub VCP_Vave_List_Click(sender As Object, e As EventArgs) Handles VCP_Vave_List.Click
        List_Vanelog(usednn)
        Vane_control_Panel.Visible = False

    End Sub
    ''' <summary>
    ''' First clears slots 1 to 4 and the sensor flag of every node, and blackens any existing node
    ''' text. It then rebuilds both tables from vanepar. Load calls it twice: once before the
    ''' program steps are loaded and once after.
    ''' </summary>
    Private Sub nodes_Vane_update()
        Dim v, k, n, kk As Short
        ' update nodes and vanes steps ,sensor,
        For n = 1 To Maxnodes
            Node_vane(n, 1) = 0
            Node_vane(n, 2) = 0
            Node_vane(n, 3) = 0
            Node_vane(n, 4) = 0
            Node_Sensor(n) = 0
            If node_Box(n) IsNot Nothing Then
                node_Box(n).ForeColor = Color.Black
            End If
        Next
        For n = 1 To Vane_no - 1
            v = vanepar(n).Vnode  ' nodes and vanes
            ' For example, vane 5 with Vnode 23 sets Node_vane(2,3) = 5. If two vanes share a
            ' Vnode, the higher-numbered one stays, since it is written last.
            kk = v Mod 10              ' kk=step 1-4
            k = v / 10

            Node_vane(k, kk) = n   'latest update to account made later
            ' Sensor holds a node number, and 0 means none. A node named by any vane gets flag 1
            ' and, if its box exists, blue text.
            k = vanepar(n).Sensor
            If k > 0 Then
                Node_Sensor(k) = 1
                If node_Box(k) IsNot Nothing Then node_Box(k).ForeColor = Color.Blue
            End If

        Next
    End Sub
End Class
