' Part of the main form that writes and reads monthly text logs, converts time strings and
' received byte pairs into numbers, and handles menus, panels and buttons. Node, e-mail and text
' logs are appended to files under Logs_dir, and List_Vanelog reads one back into RichTextBox2,
' which also echoes outgoing data. Vane descriptions, Wi-Fi text and the port number are sent to
' the main unit by filling the shared TXbuff and calling sent_TXbuff. Those senders stop Timer2
' first, pause with wait between frames, and start Timer2 again when done. A password check
' decides whether the technician menus are visible.
Imports Microsoft.Win32
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private Sub List_Vanelog(ByVal V As Byte)
        ' Fills RichTextBox2 with the lines of the monthly vane log whose vane field matches V,
        ' with V = 0 meaning every line that has a bar.
        Dim anagnosi As String
        Dim LValue, bar_pos As Short
        Dim sfound As Byte = 0
        If LogFile = "" Then
            ' LogFile is only built here when empty, so once set it keeps pointing at the same
            ' month's file on later calls.
            LogFile = Logs_dir & "\VaneLog_" & DateTime.Today.ToString(“yyyy-MM”) & ".TXT" ' ΑΡΧΕΙΟ ΜΗΝΥΜΑΤΩΝ ΜΗΝΟΣ
        End If
        ' SHOW VANE LOG
        RichTextBox2.Text = ""
        Try
            Using sr As StreamReader = New StreamReader(LogFile)
                anagnosi = sr.ReadLine()
                While (Not (anagnosi Is Nothing))
                    ' Only lines with a "|" after the first character are examined, so a header or
                    ' blank line is skipped.
                    bar_pos = anagnosi.IndexOf("|")
                    If bar_pos > 0 Then
                        ' The three characters after the first bar hold the vane number, e.g.
                        ' "2024/05/01-10:00:00 | 12 ..." gives " 12", which parses to 12.
                        Dim vane_text As String = anagnosi.Substring(bar_pos + 1, 3) ' V
                        ' A field that is not a number counts as vane 0, which matches no vane
                        ' when V is not 0.
                        If Not Integer.TryParse(vane_text, LValue) Then
                            LValue = 0
                        End If
                        ' With V = 0 the parsed value is forced to 0 as well, so the comparison
                        ' below passes for every barred line.
                        If V = 0 Then
                            LValue = 0
                        End If
                        If LValue = V Then
                            RichTextBox2.AppendText(anagnosi & vbCrLf)
                            sfound = 1
                        End If
                    End If
                    anagnosi = sr.ReadLine()
                End While
            End Using
        Catch ex As IOException
            MessageBox.Show(ex.Message)
        End Try
        ' sfound records whether anything matched, so the blank separator line is added only after
        ' real output.
        If sfound = 1 Then
            RichTextBox2.AppendText(vbCrLf)
        End If
        RichTextBox2.ScrollToCaret()
    End Sub
    Private Sub Do_Nodelog(ByVal N As Byte)
        Dim Logdata As String
        Dim ts As TimeSpan
        Dim separator As String = " | "
        ' Node_RTC is a count of seconds, e.g. 3725 becomes the TimeSpan text 01:02:05 in the
        ' CLOCK column.
        ts = TimeSpan.FromSeconds(Node_RTC(N))
        Logdata = N & separator & Format(Node_battery(N), "0,00") & separator & ts.ToString _
            & separator & "V" & Format(Node_Vers(N), "0000") ' ΚΕΝΡΟ ΛΟΓΩΝ
        ' Six neighbour pairs, indexes 0 to 5, fill the N1=A1 to N6=A6 columns of the node log
        ' header, each side padded to two characters.
        For NeighbourIndex = 0 To 5
            Logdata = Logdata & separator & Node_nb(N, NeighbourIndex).ToString.PadLeft(2) & "=" & Node_rs(N, NeighbourIndex).ToString.PadLeft(2)
        Next
        Do_Node_text_log(Logdata)
    End Sub

    Private Sub Do_email_log(ByVal message As String) 'ΚΑΤΑΓΡΑΦΗ EMAIL
        Dim LogFile As String
        Dim writer As StreamWriter
        ' One e-mail log per month; each entry is a timestamp, a bar, then the message.
        LogFile = Logs_dir & "\email_Log_" & DateTime.Today.ToString(“yyyy-MM”) & ".TXT" ' ΑΡΧΕΙΟ ΝΟΔΩΝ ΜΗΝΟΣ
        Try
            If File.Exists(LogFile) = False Then
                writer = File.CreateText(LogFile)
            Else
                writer = File.AppendText(LogFile)
            End If
            writer.WriteLine(Date.Now.ToString(“yyyy/MM/dd-HH:mm:ss”) & " | " & message)
            writer.Close()

        Catch ex As System.IO.IOException
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub Do_Node_text_log(ByVal Logdata As String)
        Dim LogFile As String
        Dim writer As StreamWriter
        LogFile = Logs_dir & "\NodeLog_" & DateTime.Today.ToString(“yyyy-MM”) & ".TXT" ' ΑΡΧΕΙΟ ΝΟΔΩΝ ΜΗΝΟΣ
        Try
            ' The column header is written only when the month's file is first created, so it
            ' appears once at the top of each monthly file.
            If File.Exists(LogFile) = False Then
                writer = File.CreateText(LogFile)
                writer.WriteLine("      DATE-TIME     |NODE| BAT |   CLOCK  |  VERS | N1=A1 | N2=A2 | N3=A3 | N4=A4 | N5=A5 | N6=A6")
            Else
                writer = File.AppendText(LogFile)
            End If
            writer.WriteLine(Date.Now.ToString(“yyyy/MM/dd-HH:mm:ss”) & " | " & Logdata)
            writer.Close()
        Catch ex As System.IO.IOException
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Function to_int(ByVal str As String, ByVal defval As Integer) As Object
        ' TryParse writes straight into the function's return variable; on failure defval is
        ' returned instead, e.g. "abc" with defval 0 gives 0.
        If Not Integer.TryParse(str, to_int) Then ' LPARAMBOX(NB).TEXT
            to_int = defval
        End If
        Return to_int
    End Function
    ''' <summary>
    ''' Reads two receive-buffer bytes as a high-then-low 16-bit value, e.g. bytes 1 and 44 give
    ''' 300; RxbuffLH below takes the same bytes in low-then-high order.
    ''' </summary>
    Public Function RxbuffHL(ByVal Pnt As Byte) As Integer
        Return RXbuff(Pnt) * 256 + RXbuff(Pnt + 1)
    End Function
    Public Function RxbuffLH(ByVal Pnt As Byte) As Integer
        Return RXbuff(Pnt) + RXbuff(Pnt + 1) * 256
    End Function
    Private Function min_sec(ByVal durval As Integer, ByVal Mask As String) As String
        Dim seconds As Short
        ' Splits a count of seconds into minutes and seconds, e.g. 125 with mask "00" gives
        ' "02:05"; Mask only shapes the minutes part.
        Dim minutes As Short = Math.Floor(durval / 60)
        seconds = durval Mod 60
        Return Format(minutes, Mask) & ":" & Format(seconds, "00")
    End Function
    Private Function GetSecs_hm(ByVal strTime As String) As Integer ' 1.00
        Dim part() As String
        Dim TotSecs As Integer
        ' Expects "hours:minutes" and ignores anything after the second part, e.g. "1:30" gives
        ' 5400.
        part = strTime.Split(":")
        TotSecs = Int32.Parse(part(0)) * 3600 +
            Int32.Parse(part(1)) * 60
        Return TotSecs
    End Function
    Private Function GetSecs(ByVal strTime As String) As Integer ' 1.23.00
        ' ΜΕΤΑΤΡΕΠΕΙ ΤΟ ΧΡΟΝΟ ΣΕ ΔΕΥΤΕΡΟΛΕΠΤΑ
        Dim part() As String
        Dim e As IEnumerator
        Dim n1 As Short
        Dim iValue(5) As Short
        ' Accepts either dots or colons as separators, so "1.23.00" and "1:23:00" parse the same
        ' way.
        Dim Chars As Char() = {".", ":"}
        Dim TotSecs As Integer
        If strTime = "" Then
            ' An empty string leaves the function at once, so the caller gets the Integer default
            ' 0.
            Exit Function
        End If
        part = strTime.Split(Chars)
        e = part.GetEnumerator()
        n1 = 0
        While e.MoveNext()
            iValue(n1) = Int32.Parse(e.Current)
            n1 = n1 + 1
        End While
        ' The count of parts decides their meaning, e.g. "1.23.00" has three parts and gives
        ' 1*3600 + 23*60 + 0 = 4980.
        Select Case n1
            Case 4 ' 1.23.59.59
                TotSecs = iValue(0) * 86400
                TotSecs = TotSecs + iValue(1) * 3600
                TotSecs = TotSecs + iValue(2) * 60
                TotSecs = TotSecs + iValue(3)
            Case 3 ' 1.23.59
                TotSecs = iValue(0) * 3600
                TotSecs = TotSecs + iValue(1) * 60
                TotSecs = TotSecs + iValue(2)
            Case 2 ' 1.23
                TotSecs = iValue(0) * 60
                TotSecs = TotSecs + iValue(1)
            Case 1 ' 23
                ' A single number is taken as minutes, so "23" gives 1380 seconds.
                TotSecs = iValue(0) * 60

        End Select
        Return TotSecs
    End Function
    Private Sub Set_Nodes_Vanes_MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Set_Nodes_Vanes_MenuItem.Click
        ' OPEN DBT FILE WITH NODE AND VANE DEFINITIONS
        Opendbt()
    End Sub
    Private Sub LoadImageToolStripMenuItem_Click(ByVal sender As Object, _
 ByVal e As System.EventArgs) Handles Image_ToolStripMenuItem.Click ' LOADIMAGE.TOOLSTRIP
        load_image()
    End Sub
    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object,
                                                ByVal e As System.EventArgs) Handles ΡΥΘΜΙΣΕΙΣΕΓΚΑΤΑΣΤΑΣΗΣToolStripMenuItem.Click
        ' Sub_panels_off runs first, so only the programme box and the settings panel change state
        ' after it.
        Sub_panels_off()
        Programm_RichTextBox.Visible = False ' ΠΡΟΓΡΑΜΜΑΤΙΣΜΟΣ
        Settings_panel.Visible = True        ' ΡΥΘΜΙΣΕΙΣ ΕΓΚΑΤΑΣΤΑΣΗΣ
    End Sub
    Private Sub Settings_panel_exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Settings_panel_exit.Click ' ΕΞΟΔΟΣ ΑΠΟ ΜΕΝΟΥ SETTINGS
        Normal_Panel.Visible = True
        Settings_panel.Visible = False ' ΡΥΘΜΙΣΕΙΣ ΕΓΚΑΤΑΣΤΑΣΗΣ
    End Sub
    Private Sub ΡΥΘΜΙΣΕΙΣToolStripMenuItem_Click(ByVal sender As System.Object,
    ByVal e As System.EventArgs) ' ΔΕΝ ΧΡΗΣΙΜΟΠΟΙΕΙΤΑΙ
        Programm_RichTextBox.Visible = False ' ΠΡΟΓΡΑΜΜΑΤΙΣΜΟΣ
        Settings_panel.Visible = False       ' ΡΥΘΜΙΣΕΙΣ ΕΓΚΑΤΑΣΤΑΣΗΣ
    End Sub
    Private Sub Parameter_send_Button_Click(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles Parameter_send_Button.Click
        Settings_panel.Visible = False
        ' Queues one task with value 4 and sets Send_mode 9; Task_pnt = 1 marks that entry as the
        ' last one for the code that processes Task.
        Task(1) = 4 ' ΔΙΑΒΑΣΜΑ ΡΥΘΜΙΣΕΩΝ
        Task(2) = 0
        Task_pnt = 1 ' ΤΕΛΕΥΤΑΙΑ ΕΝΤΟΛΗ
        Send_mode = 9
    End Sub
    Private Sub Size_Adj_CheckBox_CheckedChanged(ByVal sender As System.Object,
                                                 ByVal e As System.EventArgs) _
        Handles Size_Adj_CheckBox.CheckedChanged, Set_Hum_Sensor.CheckedChanged
        ' This handler also runs when Set_Hum_Sensor changes, but the result depends only on
        ' Size_Adj_CheckBox.
        If Size_Adj_CheckBox.Checked Then
            EnResize()
        Else
            ' Setting both limits to the current size locks the form at that size until the box is
            ' checked again.
            MaximumSize = Size
            MinimumSize = Size
        End If
    End Sub
    Private Sub SAVE_INI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SAVE_INI.Click
        ' SAVE INI FILE
        Dim savedialog As New SaveFileDialog()
        savedialog.InitialDirectory = Init_dir
        savedialog.Filter = " (*.INI)|*.ini"
        If savedialog.ShowDialog() = DialogResult.OK Then
            If savedialog.FileName <> "" Then
                SaveiniFile(savedialog.FileName)
            End If
        End If
    End Sub

    Private Sub LOAD_INI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LOAD_INI.Click
        Dim opendialog As New OpenFileDialog()
        opendialog.InitialDirectory = Init_dir
        opendialog.Filter = " (*.INI)|*.ini"
        If opendialog.ShowDialog() = DialogResult.OK Then
            If opendialog.FileName <> "" Then
                LoadiniFile(opendialog.FileName)
                ' The controls on the map take the loaded places; Refreshnet puts their labels by them.
                For n As Integer = 1 To Maxnodes
                    If node_Box(n) IsNot Nothing Then node_Box(n).Location = Node_Location(n)
                Next
                For v As Integer = 1 To Vane_no - 1
                    If Vane(v) IsNot Nothing Then Vane(v).Location = vanepar(v).Location
                Next
                Refreshnet()
            End If
        End If
    End Sub
    Private Sub STOPPINGToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Timer2.Stop()
    End Sub
    Private Sub STARTPINGToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Timer2.Start()

    End Sub
    Private Sub Wifi_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Wifi0_button.Click, Wifi2_button.Click, Wifi4_button.Click, Wifi6_button.Click, Wifi8_button.Click
        ' WIFI COMMAND BUTTONS
        Dim Button_name As String
        Dim cmd As Byte
        Button_name = sender.name
        ' The fifth character of the button name is the command digit, e.g. Wifi4_button sends 4,
        ' implicitly converted to a Byte.
        cmd = Button_name.Substring(4, 1)
        Send_wifi_command(cmd)
    End Sub
    Private Sub Send_wifi_command(ByVal cmd As Byte)
        ' Timer2 is stopped and a 200 ms pause is taken on each side of the send, so the timer
        ' does not run while this frame goes out.
        Timer2.Stop()
        wait(200)
        ' A three-byte frame: 21, 3, then the command; Rtb2_TXbuff is called after sent_TXbuff.
        TXbuff(0) = 21
        TXbuff(1) = 3
        TXbuff(2) = cmd
        sent_TXbuff()
        Rtb2_TXbuff()
        wait(200)
        Timer2.Start()
    End Sub
    Private Sub Vane_data_tomain()
        ' ΑΠΟΘΗΚΕΥΣΗ VANE DEFINITION ΣΤΟΝ ΚΥΡΙΩΣ ΚΟΜΒΟ ΣΑΝ ΝΟΔΟΥΣ ΜΕ ΔΙΕΥΘΥΝΣΗ ΑΠΟ 21 ΚΑΙ ΕΠΑΝΩ
        ' ΕΝΤΟΛΗ:  20.28.Πεδίο αποθήκευσης.VΝΟΔΟΣ.ΔΙΕΥΘΥΝΣΗ DEC=ΠΕΡΙΓΡΑΦΗ.ΔΙΕΥΘΥΝΣΗ DEC&ΔΙΕΥΘΥΝΣΗ HEX
        ' ΠΕΔΙΟ αποθήκευσης διευθύνσεων για (ΕΓΓΡΑΦΗ) από 1 μέχρι ... ΚΑΘΕ 40 χαρακτήρες
        Dim slot As Short = 1
        Dim i As Short
        Dim data As String

        ' The whole send runs with Timer2 stopped and starts after a one-second pause.
        clear_TXbuff(0)
        Timer2.Stop()
        wait(1000)
        For vn As Integer = 0 To GlobalVariables.Vane_no - 1
            If Not Vane(vn) Is Nothing Then
                ' VANE DATA
                For i = 0 To 40 ' ΜΗΔΕΝΙΣΜΟΣ
                    TXbuff(i) = 0
                Next
                TXbuff(0) = 20
                TXbuff(1) = 28 ' ΠΕΡΙΓΡΑΦΗ ΑΝΤΙΣΤΟΙΧΙΣΗΣ ΒΑΝΑΣ
                ' slot numbers the storage slots from 1 and goes up only for vanes that exist, so
                ' slots stay consecutive even where Vane has gaps.
                TXbuff(2) = slot
                ' Vnode is sent as two decimal digits, e.g. node 23 gives 2 and 3.
                TXbuff(3) = GlobalVariables.vanepar(vn).Vnode \ 10
                TXbuff(4) = GlobalVariables.vanepar(vn).Vnode Mod 10
                Dim vbytes() = Encoding.ASCII.GetBytes(GlobalVariables.vanepar(vn).Vdescr)
                i = 0
                ' The description fills bytes 5 onward and is cut at 20 bytes, so the vane number
                ' always starts at byte 25 or earlier.
                For Each bytle As Byte In vbytes
                    TXbuff(5 + i) = bytle  'ΠΕΡΙΓΡΑΦΗ ΒΑΝΑΣ
                    i = i + 1
                    If i = 20 Then
                        Exit For
                    End If
                Next
                ' The vane index is appended as " #n", e.g. description "ROSES" for vane 7 fills
                ' bytes 5 to 9 with "ROSES" and bytes 10 to 12 with " #7".
                data = vn.ToString
                data = " #" & data
                Dim databytes() = Encoding.ASCII.GetBytes(data)
                For Each bytle As Byte In databytes
                    TXbuff(5 + i) = bytle  ' # ΑΡΙΘΜΟΣ VANE
                    i = i + 1
                Next
                sent_TXbuff()
                RichTextBox2.AppendText(GlobalVariables.vanepar(vn).Vdescr & data & "  " & vbCrLf) ' ΒΑΝΑ ΚΑΙ ΑΡΙΘΜΟΣ ΒΑΝΑΣ
                RichTextBox2.ScrollToCaret()
                ' A 200 ms pause follows each frame before the next vane is sent.
                wait(200)
                slot = slot + 1
            End If
        Next vn
        Timer2.Start()
    End Sub
    Private Sub Wifi_data_tomain()
        ' WIFI DATA TO MAIN
        ' ΑΠΟΘΗΚΕΥΣΗ DEFINITION ΣΤΟΝ ΚΥΡΙΩΣ ΚΟΜΒΟ ΣΑΝ ΝΟΔΟΥΣ ΜΕ ΔΙΕΥΘΥΝΣΗ ΑΠΟ 21 ΚΑΙ ΕΠΑΝΩ
        ' ΕΝΤΟΛΗ:  20.24.Πεδίο αποθήκευσης DEC.ΠΟΡΤΑ LSB.ΠΟΡΤΑ MSB
        ' ΕΝΤΟΛΗ:  19.29.Πεδίο αποθήκευσης DEC.TEXTDATA 
        '-----------------------------------------------------------------
        ' H ΕΝΤΟΛΗ SEND WIFI ΕΓΚΑΤΑΣΤΕΙ ΤΟ WIFI (21.3.!!)
        Dim slot As Byte = 1
        Dim Portnb As Short
        Dim i As Short ' ΜΕΤΡΗΤΑΣ
        Dim n As Short
        Dim boxtext As String
        Dim dechr As Char
        clear_TXbuff(0)
        Timer2.Stop()
        wait(1000)
        RichTextBox2.AppendText(vbCrLf)
        ' Entries 21 to 40 are sent only when their labeltxt is longer than five characters; all
        ' others are skipped.
        For NB As Integer = 21 To 40
            n = 0 ' ΜΗΔΕΝΙΣΜΟΣ N
            If Not labeltxt(NB) Is Nothing Then
                n = labeltxt(NB).Length
            End If
            If n > 5 Then ' ΔΕΝ ΕΠΙΤΡΕΠΕΤΑΙ ΜΙΚΡΟΤΕΡΟ ΜΗΚΟΣ
                ' ΔΕΔΟΜΕΝΑ
                'DATA TOMAIN WIFI----------------------------
                For i = 0 To 40 ' ΜΗΔΕΝΙΣΜΟΣ
                    TXbuff(i) = 0
                Next
                ' The storage slot is derived from the entry number, e.g. entry 21 goes to slot 65
                ' and entry 40 to slot 84.
                slot = NB + 44
                dechr = Convert.ToChar(slot)
                boxtext = parambox(NB).Text

                TXbuff(0) = 19
                TXbuff(1) = 29 ' ΠΕΡΙΓΡΑΦΗ ΑΝΤΙΣΤΟΙΧΙΣΗΣ pa
                TXbuff(2) = slot
                Dim textbytes() = Encoding.ASCII.GetBytes(boxtext)
                i = 0
                ' The parambox text is copied as ASCII from byte 3 onward, with no length cap in
                ' this loop.
                For Each bytle As Byte In textbytes
                    TXbuff(3 + i) = bytle
                    i = i + 1
                Next
                sent_TXbuff()
                RichTextBox2.AppendText(boxtext & vbCrLf)
                RichTextBox2.ScrollToCaret()
                wait(200)
                slot = slot + 1
            End If
        Next
        ' PORT
        clear_TXbuff(0)
        ' A port field that is not a number becomes 0.
        Portnb = to_int(parambox(20).Text, 0) ' ΔΙΕΥΘΥΝΣΗ

        TXbuff(0) = 20
        TXbuff(1) = 24
        TXbuff(2) = 0
        ' The port is sent low byte first, e.g. 8080 (0x1F90) gives 144 in byte 3 and 31 in byte
        ' 4.
        TXbuff(3) = Portnb And 255
        TXbuff(4) = (Portnb And 65280) >> 8
        sent_TXbuff()
        Timer2.Start()
    End Sub
    Private Sub RichTextBox2_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles RichTextBox2.MouseClick
        ' A right click, whether it arrives as a click or as a button release, empties the text
        ' box.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            RichTextBox2.Text = ""
        End If
    End Sub
    Private Sub RichTextBox2_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles RichTextBox2.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            RichTextBox2.Text = ""
        End If
    End Sub
    Private Sub RichTextBox2_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles RichTextBox2.MouseDoubleClick
        Dim LogFile As String
        Dim writer As StreamWriter
        Dim result As DialogResult
        result = MessageBox.Show("Save text to Textlog file ?", "TELMETRA", _
         MessageBoxButtons.YesNo)
        If result = DialogResult.No Then
            Exit Sub
        End If
        ' The file name carries the time to the minute, so a second save within the same minute
        ' appends to the same file.
        LogFile = Logs_dir & "\textlog_" & DateTime.Now.ToString("yy-MM-dd-HH-mm") & ".TXT" ' ΑΡΧΕΙΟ ΝΟΔΩΝ LOG ΦΥΛΑΚΗΣ
        ' SAVE TEXT LOG
        Try
            If File.Exists(LogFile) = False Then
                writer = File.CreateText(LogFile)
            Else
                writer = File.AppendText(LogFile)
            End If
            writer.WriteLine(RichTextBox2.Text)
            writer.Close()
        Catch ex As System.IO.IOException
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub Position_ToolStripMenuItem_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) Handles Position_ToolStripMenuItem.Click ' ΘΕΣΗ ΠΑΡΑΘΥΡΟΥ TELMETRA
        Position_panel.Visible = True
    End Sub
    Private Sub Turn_off_vane_on_overflow_CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Turn_off_vane_on_overflow_CheckBox.CheckedChanged
        ' ΔΕΝ ΧΡΗΣΙΜΟΠΟΙΕΙΤΑΙ
    End Sub
    Private Sub What_Button_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles What_Button.MouseDown
        Show_what()
    End Sub
    Private Sub Show_what()
        ' SHOW COMPLETE WORD
        For VaneIndex = 1 To 30
            If Not Vane(VaneIndex) Is Nothing Then
                Vlit(VaneIndex).Text = "Λιτρα"
                VaneDurLabels(VaneIndex).Text = "Διαρκ."
                VaneNextLabels(VaneIndex).Text = "Επομενο"
                VaneNextLabels(VaneIndex).Font = New Font("Arial", 8)
            End If
        Next
        For VaneIndex = 1 To 30
            If Not Ninfo(VaneIndex) Is Nothing Then
                Ninfo(VaneIndex).Text = "Volt"
            End If
        Next
    End Sub
    Private Sub What_Button_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles What_Button.MouseUp
        Restore_text()
    End Sub
    Private Sub Restore_text() ' RESTORE SHORT WORDS
        For VaneIndex = 1 To 30
            If Not Vane(VaneIndex) Is Nothing Then
                Vlit(VaneIndex).Text = vanepar(VaneIndex).Vlit_C
                ' A duration above 65520 is shown as "---" rather than as minutes and seconds.
                If vanepar(VaneIndex).Vdur_C > 65520 Then ' AM FOUND (DOES NOT CLOSE TILL STOP)
                    VaneDurLabels(VaneIndex).Text = "---"
                Else
                    VaneDurLabels(VaneIndex).Text = min_sec(vanepar(VaneIndex).Vdur_C, "00")
                End If
                VaneNextLabels(VaneIndex).Font = New Font("Lucida Sans Typewriter", 6.7)
                VaneNextLabels(VaneIndex).Text = vanepar(VaneIndex).Next_descr
            End If
        Next
        For NodeIndex = 1 To 30
            If Not Ninfo(NodeIndex) Is Nothing Then
                ' A node shows its humidity only when Show_humidity is checked and its sensor flag
                ' is 1; otherwise it shows its voltage.
                If Show_humidity.Checked And Node_Sensor(NodeIndex) = 1 Then
                    Ninfo(NodeIndex).Text = Node_Humidity(NodeIndex) & "%"
                Else
                    ' The battery value is in hundredths of a volt, e.g. 372 is shown as 3.72.
                    Voltage = Node_battery(NodeIndex) / 100
                    Ninfo(NodeIndex).Text = Voltage
                End If
            End If
        Next NodeIndex
    End Sub
    Private Sub ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem.Click
        Password_Panel.Visible = True
        Password_Label.Text = "PASSWORD"
    End Sub
    Private Sub Password_button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Password_button.Click
        check_password(Password_TextBox.Text)
        Password_TextBox.Text = ""
        ' The 800 ms pause keeps the OK or ERROR text visible before the panel is hidden.
        wait(800)
        Password_Panel.Visible = False
    End Sub
    Private Sub check_password(ByVal Password As String) ' ΕΑΝ ΕΙΝΑΙ ΣΩΣΤΟΣ Ο ΚΩΔΙΚΟΣ ΓΙΝΟΥΝ ΕΡΑΣΙΜΑ ΟΛΑ ΤΑ ΔΥΣΤΥΧΙΜΕΝΑ ΠΛΗΚΤΡΑ
        ' A match reveals the technician menus and sets Technician; a mismatch hides the image,
        ' net test and INI menus and leaves Set_Com_Port unchanged.
        If Password = Password_text Then
            Password_Label.Text = "PASSWORD OK"
            Set_Com_Port.Visible = True ' ΕΠΙΛΟΓΗ COM
            LoadImageToolStripMenuItem.Visible = True
            Net_test_MenuItem.Visible = True
            INI_FILES.Visible = True
            Technician = True 'ΚΩΔΙΚΟΣ ΕΓΙΝΕ ΔΕΚΤΟΣ
        Else
            LoadImageToolStripMenuItem.Visible = False
            Net_test_MenuItem.Visible = False
            INI_FILES.Visible = False
            Technician = False 'ΜΗ ΔΕΚΤΟΣ
            Password_Label.Text = "PASSWORD ERROR"
        End If
    End Sub
    ''' <summary>
    ''' Pauses for interval milliseconds while still pumping messages, so other event handlers can
    ''' run during the pause.
    ''' </summary>
    Public Sub wait(ByVal interval As Integer) ' 1000 = 1 per second
        Dim sw As New Stopwatch
        sw.Start()
        Do While sw.ElapsedMilliseconds < interval
            Application.DoEvents()
        Loop
        sw.Stop()
    End Sub
    Private Sub Buttontst() ' TEST ETC

        Debug.WriteLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss")) ' ΩΡΑ
        Dim t As DateTime
        t = TimeOfDay
        Debug.WriteLine(t.ToString("HH:mm:ss"))
        Dim ora2 As String = TimeOfDay.ToString("HH:mm:ss")
        Debug.WriteLine(GetSecs(ora2))
        Debug.WriteLine(GetSecs(TimeOfDay.ToString("HH:mm:ss")))
        Dim junb, junh As Byte
        Dim junk As Short
        ' Seconds of the day are halved so the largest value, 86399, becomes 43199 and fits in a
        ' Short.
        junk = GetSecs(TimeOfDay.ToString("HH:mm:ss")) / 2
        ' The halved value is split into low and high bytes, e.g. 43199 gives 191 and 168.
        junb = junk And 255
        junh = (junk And 65280) / 256
        Debug.WriteLine(junb & " " & junh)
    End Sub

    Private Sub testling()
        ' MAKE COMMON ARRAY FROM NODE AND VANE INFORMATION
        Dim query2 = From s In nodeRecordList
                    Order By s.dotime, s.neighbours
                    Select s
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on an explicit Dispose call; the base Dispose runs in
            ' every case.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
