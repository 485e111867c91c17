' Reads and writes the form's plain-text settings and program files, and manages the shared serial
' port and the dialogs that use it. Each line has the shape "Key = value", and each field inside
' the value is a tag letter, one separator character and a fixed number of digits. SaveiniFile
' writes this layout and LoadiniFile reads it back into settings, window geometry, parameter
' boxes, node and vane data, and the option check boxes. The check boxes pass through the bit mask
' Options_val: get_options packs them before saving, and Set_options unpacks them while loading.
' OpenComPort applies the loaded Porta and Baudrate to GlobalVariables.SerialPort1.
Imports System.IO
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears Wprograms and resets Multi and Vstring for all 100 group entries before parsing, so a
    ''' loaded file replaces earlier programs instead of adding to them. Vperc is not reset, so a
    ''' group line without P keeps its old value.
    ''' </summary>
    Private Sub Loadprogram(ByVal path As String)
        Dim pro As Wprogramm
        Dim cline, tstr1, tstr2, tstr3, tstr4, tstr5, tstr6 As String
        Dim pos, poend As Integer
        Dim i, cgroup, pos3 As Short
        Dim ret_string As String

        pro = New Wprogramm

        Wprograms.Clear()
        For i = 0 To 99
            Grouppar(i).Multi = 1
            Grouppar(i).Vstring = ""
        Next

        Try
            FileOpen(1, path, OpenMode.Input)
            Do While Not EOF(1) ' Leggi il file di testo fino alla fine.

                cline = LineInput(1)
                pos = cline.IndexOf("=")
                poend = cline.Length
                ' Lines with no "=" give -1 and are skipped. The key is the text before the space
                ' that precedes "=": for "Prog = 05", "=" is at 5 and the key is "Prog".
                If pos > 1 Then
                    tstr3 = cline.Substring(0, pos - 1)
                    Select Case tstr3
                        Case "Prog"
                            ' The program number is the two characters after "= ". G gives 3
                            ' digits, and T gives 6 characters passed to TimeValue. IndexOf finds
                            ' the first occurrence of each letter, and the upper-case tags G, T,
                            ' D, E and W do not appear in the key "Prog".
                            tstr1 = cline.Substring(pos + 2, 2)
                            tstr2 = cline.Substring(cline.IndexOf("G") + 2, 3)
                            tstr3 = cline.Substring(cline.IndexOf("T") + 2, 6)
                            ' D, E and W are optional. Dperc defaults to 100 and Every and Day
                            ' default to 1. The test pos3 > 0 is enough because position 0 holds
                            ' the key.
                            tstr4 = "100"
                            pos3 = cline.IndexOf("D")
                            If pos3 > 0 Then tstr4 = Integer.Parse(cline.Substring(pos3 + 2, 3))
                            tstr5 = "1"
                            pos3 = cline.IndexOf("E")
                            If pos3 > 0 Then tstr5 = Integer.Parse(cline.Substring(pos3 + 2, 3))
                            tstr6 = "1"
                            pos3 = cline.IndexOf("W")
                            If pos3 > 0 Then tstr6 = Integer.Parse(cline.Substring(pos3 + 2, 3))

                            pro.progno = Integer.Parse(tstr1)
                            pro.Ugroup = Integer.Parse(tstr2)
                            pro.time = TimeValue(tstr3)
                            pro.Dperc = Integer.Parse(tstr4)
                            pro.Every = Integer.Parse(tstr5)
                            pro.Day = Integer.Parse(tstr6)
                            Wprograms.Add(pro)
                        Case "Group"
                            ' The group number is the 3 digits after "= " and indexes Grouppar.
                            ' The reset loop covers entries 0 to 99. M is required and P is
                            ' optional.
                            cgroup = Integer.Parse(cline.Substring(pos + 2, 3))
                            Grouppar(cgroup).Multi = Integer.Parse(cline.Substring(cline.IndexOf("M") + 2, 3))
                            pos3 = cline.IndexOf("P")
                            If pos3 > 0 Then Grouppar(cgroup).Vperc = Integer.Parse(cline.Substring(pos3 + 2, 3))
                            ' The start of the S text is kept as a string and converted back to a
                            ' number by Substring. The slice runs to the end of the line, so
                            ' Vstring may contain spaces.
                            ret_string = cline.IndexOf("S") + 2

                            Grouppar(cgroup).Vstring = cline.Substring(ret_string, poend - ret_string)

                        Case Else
                    End Select
                End If

            Loop

            ' Last_dir changes only when the whole file was read without an error.
            FileClose(1)

            ' Remembers the folder of the loaded file.
            Last_dir = IO.Path.GetDirectoryName(path)

        Catch ex As Exception
            ' On a parse or I/O error, file number 1 is released and the message is shown.
            ' Programs already added stay in Wprograms.
            FileClose(1)
            MessageBox.Show("Loadprogram " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Each check box sets its own bit, and bits 2, 8, 16, 32 and 64 are unused. With only Test
    ''' mode and Show_Lines checked, Options_val is 128 + 1024 = 1152.
    ''' </summary>
    Private Sub get_options()

        Options_val = 0

        If Turn_off_vane_on_overflow_CheckBox.Checked = True Then Options_val = Options_val + 1
        If List_next_Vane.Checked = True Then Options_val = Options_val + 4
        If Test_Mode_CheckBox.Checked = True Then Options_val = Options_val + 128
        If Show_nodes.Checked = True Then Options_val = Options_val + 256
        If Show_info.Checked = True Then Options_val = Options_val + 512
        If Show_Lines.Checked = True Then Options_val = Options_val + 1024
        If Show_net.Checked = True Then Options_val = Options_val + 2048
        If Show_next.Checked = True Then Options_val = Options_val + 4096

    End Sub
    ''' <summary>
    ''' Reverses get_options. Every box is cleared first, so a bit missing from Options_val leaves
    ''' its box unchecked. A value of 1152 checks only Test_Mode_CheckBox and Show_Lines.
    ''' </summary>
    Private Sub Set_options()
        Turn_off_vane_on_overflow_CheckBox.Checked = False
        Show_nodes.Checked = False
        Show_info.Checked = False
        Show_Lines.Checked = False
        Show_net.Checked = False
        List_next_Vane.Checked = False
        Test_Mode_CheckBox.Checked = False
        Show_next.Checked = False

        If (Options_val And 1) > 0 Then Turn_off_vane_on_overflow_CheckBox.Checked = True
        If (Options_val And 4) > 0 Then List_next_Vane.Checked = True
        If (Options_val And 128) > 0 Then Test_Mode_CheckBox.Checked = True
        If (Options_val And 256) > 0 Then Show_nodes.Checked = True
        If (Options_val And 512) > 0 Then Show_info.Checked = True
        If (Options_val And 1024) > 0 Then Show_Lines.Checked = True
        If (Options_val And 2048) > 0 Then Show_net.Checked = True
        If (Options_val And 4096) > 0 Then Show_next.Checked = True


    End Sub
    ''' <summary>
    ''' Every value is written as "Key = value" because LoadiniFile takes the key from before the
    ''' space and the value from two characters after "=". Window size and position come from the
    ''' live form.
    ''' </summary>
    Private Sub SaveiniFile(ByVal inifile As String)
        Dim i As Short
        Dim strw As String
        pathFile = inifile
        Try

            Dim iniWriter As New StreamWriter(pathFile)

            iniWriter.Write("Porta" & " = " & Porta & vbCrLf)
            iniWriter.Write("Baudrate" & " = " & Baudrate & vbCrLf)
            iniWriter.Write("Image" & " = " & picturefile & vbCrLf)
            iniWriter.Write("lastdir" & " = " & Last_dir & vbCrLf)
            iniWriter.Write("Rootdir" & " = " & Root_dir & vbCrLf)
            iniWriter.Write("SizeX" & " = " & SizeX & vbCrLf)
            iniWriter.Write("SizeY" & " = " & SizeY & vbCrLf)
            iniWriter.Write("Prog_File" & " = " & Prog_File & vbCrLf)
            iniWriter.Write("ApName" & " = " & ApName & vbCrLf)

            iniWriter.Write("ApHeight" & " = " & Me.Height & vbCrLf)
            iniWriter.Write("ApWidth" & " = " & Me.Width & vbCrLf)
            iniWriter.Write("ApLocX" & " = " & Me.Location.X & vbCrLf)
            iniWriter.Write("ApLocY" & " = " & Me.Location.Y & vbCrLf)
            iniWriter.Write("Gpercent" & " = " & G_percent & vbCrLf)
            ' get_options runs just before writing, so the saved mask matches the check boxes as
            ' they are now.
            get_options()
            iniWriter.Write("Options" & " = " & Options_val & vbCrLf)
            iniWriter.Write("Opt" & " = " & Password_save & vbCrLf)

            ' Parameter boxes 1 to 40 are written under their control Name. LoadiniFile reads them
            ' back only when that Name starts with "Par" followed by the index.
            For i = 1 To 40
                If parambox(i) IsNot Nothing Then
                    iniWriter.Write(parambox(i).Name & " = " & parambox(i).Text & vbCrLf)
                End If
            Next

            For i = 0 To Maxnodes
                If node_Box(i) IsNot Nothing Then

                    CurrentPoint = node_Box(i).Location
                    ' Field widths match what LoadiniFile reads: 3 digits after N=, 4 after X= and
                    ' Y=, and 1 after S=. Node 7 at (120, 45) with sensor 2 is written as "Node =
                    ' N=007 X=0120 Y=0045 S=2".
                    strw = "N=" + Format(i, "000") + " X=" + Format(CurrentPoint.X, "0000") + " Y=" + Format(CurrentPoint.Y, "0000")
                    strw += " S=" + Format(Node_Sensor(i), "0")
                    iniWriter.Write("Node = " & strw & vbCrLf)
                End If
            Next

            For i = 0 To Vane_no - 1
                If Vane(i) Is Nothing = False Then
                    CurrentPoint = Vane(i).Location
                    ' Vanes use the same tag scheme, with W as two digits. The description D comes
                    ' last because the loader finds each tag by the first occurrence of its letter
                    ' and takes all text after "D=". Letters in free text therefore cannot come
                    ' before the numeric tags.
                    strw = "V=" & Format(i, "000")
                    strw += " X=" & Format(CurrentPoint.X, "0000")
                    strw += " Y=" & Format(CurrentPoint.Y, "0000")
                    strw += " N=" & Format(vanepar(i).Vnode, "000")
                    strw += " I=" & Format(vanepar(i).Minflow, "000")
                    strw += " A=" & Format(vanepar(i).Maxflow, "000")
                    strw += " P=" & Format(vanepar(i).PpLit, "000")
                    strw += " T=" & Format(vanepar(i).Ch_Delay, "000")
                    strw += " H=" & Format(vanepar(i).Humidity, "000")
                    strw += " S=" & Format(vanepar(i).Sensor, "000")
                    strw += " W=" & Format(vanepar(i).Prog_Shift, "00")
                    strw += " D=" & vanepar(i).Vdescr

                    iniWriter.Write("Vane = " & strw & vbCrLf)
                End If
            Next


            iniWriter.Close()
        Catch EX As Exception
            MessageBox.Show(EX.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Defaults are set first and then overwritten by the keys present in Telmetra.ini in the
    ''' current directory. A missing key keeps its default, and a missing file shows an error and
    ''' keeps all defaults.
    ''' </summary>
    Private Sub Load_initval()

        Porta = "COM1"
        Baudrate = 115200
        Last_dir = CurDir()
        SizeX = 1000
        SizeY = 1000
        Prog_File = CurDir() + "\Telmetra.prg"
        ApName = "1"
        Password_save = "12345678"
        LoadiniFile(My.Computer.FileSystem.CurrentDirectory & "\Telmetra.ini")

    End Sub
    Private Sub LoadiniFile(ByVal inifile As String)
        Dim cline, tstr2, tstr3 As String
        Dim pos, poend, parno, index, pos3 As Integer
        Dim nodeno As Short
        Dim snam, snax, sray, strsens As String
        Dim vnam, vnax, vray As String
        Dim vano As Short


        strsens = "0"
        Dim loc0 As Point
        ' loc0 starts as the current location, so a file without ApLocX or ApLocY keeps that
        ' coordinate.
        loc0 = Me.Location

        Try
            FileOpen(1, inifile, OpenMode.Input)
            Do While Not EOF(1) ' Leggi il file di testo fino alla fine.

                cline = LineInput(1)
                pos = cline.IndexOf("=")
                poend = cline.Length
                If pos > 1 Then
                    tstr3 = cline.Substring(0, pos - 1)
                    ' tstr2 is everything after "= ", and poend becomes its length for the
                    ' description slice below.
                    tstr2 = cline.Substring(pos + 2, poend - pos - 2)
                    poend = tstr2.Length
                    ' Parameter lines are matched by prefix before the Select. The text between
                    ' "Par" and the space before "=" gives the index, so "Par12 = 5" sets box 12
                    ' to "5". An index with no box is ignored.
                    If cline.StartsWith("Par") Then

                        parno = cline.Substring(3, pos - 3)
                        index = Val(parno)

                        If parambox(index) IsNot Nothing Then parambox(index).Text = tstr2

                    Else
                        Select Case tstr3
                            Case "Node"

                                snam = tstr2.Substring(tstr2.IndexOf("N") + 2, 3)
                                snax = tstr2.Substring(tstr2.IndexOf("X") + 2, 4)
                                sray = tstr2.Substring(tstr2.IndexOf("Y") + 2, 4)
                                pos3 = tstr2.IndexOf("S")
                                ' The sensor digit is optional. strsens is declared outside the
                                ' loop, so a Node line without S reuses the last sensor value
                                ' read, starting at 0.
                                If pos3 > 0 Then strsens = tstr2.Substring(pos3 + 2, 1)

                                nodeno = Integer.Parse(snam)
                                CurrentPoint.X = Integer.Parse(snax)
                                CurrentPoint.Y = Integer.Parse(sray)
                                Node_Location(nodeno) = CurrentPoint
                                Node_Sensor(nodeno) = Byte.Parse(strsens)

                            Case "Vane"
                                vnam = tstr2.Substring(tstr2.IndexOf("V") + 2, 3)
                                vnax = tstr2.Substring(tstr2.IndexOf("X") + 2, 4)
                                vray = tstr2.Substring(tstr2.IndexOf("Y") + 2, 4)
                                vano = Integer.Parse(vnam)
                                CurrentPoint.X = Integer.Parse(vnax)
                                CurrentPoint.Y = Integer.Parse(vray)
                                ' Each optional vane tag that is missing leaves its vanepar field
                                ' unchanged. Each tag is read at its fixed width, 3 digits in most
                                ' cases and 2 for W.
                                vanepar(vano).Location = CurrentPoint
                                pos3 = tstr2.IndexOf("N")
                                If pos3 > 0 Then vanepar(vano).Vnode = Integer.Parse(tstr2.Substring(pos3 + 2, 3))
                                pos3 = tstr2.IndexOf("I")
                                If pos3 > 0 Then vanepar(vano).Minflow = Integer.Parse(tstr2.Substring(pos3 + 2, 3))
                                pos3 = tstr2.IndexOf("A")
                                If pos3 > 0 Then vanepar(vano).Maxflow = Integer.Parse(tstr2.Substring(pos3 + 2, 3))
                                pos3 = tstr2.IndexOf("P")
                                If pos3 > 0 Then vanepar(vano).PpLit = Integer.Parse(tstr2.Substring(pos3 + 2, 3))
                                pos3 = tstr2.IndexOf("T")
                                If pos3 > 0 Then vanepar(vano).Ch_Delay = Integer.Parse(tstr2.Substring(pos3 + 2, 3))
                                pos3 = tstr2.IndexOf("H")
                                If pos3 > 0 Then vanepar(vano).Humidity = Integer.Parse(tstr2.Substring(pos3 + 2, 3))
                                pos3 = tstr2.IndexOf("S")
                                If pos3 > 0 Then vanepar(vano).Sensor = Integer.Parse(tstr2.Substring(pos3 + 2, 3))
                                pos3 = tstr2.IndexOf("W")
                                If pos3 > 0 Then vanepar(vano).Prog_Shift = Integer.Parse(tstr2.Substring(pos3 + 2, 2))
                                ' The description is everything from two characters after the
                                ' first "D" to the end of the value, so it can contain spaces.
                                pos3 = tstr2.IndexOf("D") + 2
                                If pos3 > 0 Then _
                                    vanepar(vano).Vdescr = tstr2.Substring(pos3, poend - pos3)
                            Case "Gpercent"
                                G_percent = tstr2
                            Case "Image"
                                picturefile = tstr2

                            Case "Porta"
                                Porta = tstr2
                            Case "Baudrate"
                                Baudrate = Integer.Parse(tstr2)
                            Case "lastdir"
                                Last_dir = tstr2
                            Case "Rootdir"
                                Root_dir = tstr2

                            Case "Prog_File"
                                Prog_File = tstr2
                            Case "ApName"
                                ApName = tstr2
                            Case "ApHeight"
                                ' Height and width are converted from text implicitly. A
                                ' non-numeric value raises an error that stops reading the rest of
                                ' the file.
                                Me.Height = tstr2
                            Case "ApWidth"
                                Me.Width = tstr2
                            Case "ApLocX"
                                ' Coordinates outside 0 to 1400 across, or 0 to 600 down, are set
                                ' to 0. For example, ApLocX = 1600 becomes 0.
                                loc0.X = tstr2
                                If loc0.X < 0 Then loc0.X = 0
                                If loc0.X > 1400 Then loc0.X = 0
                            Case "ApLocY"
                                loc0.Y = tstr2
                                If loc0.Y < 0 Then loc0.Y = 0
                                If loc0.Y > 600 Then loc0.Y = 0
                            Case "Options"
                                ' The check boxes are updated as soon as the Options line is read,
                                ' not at the end of the file.
                                Options_val = tstr2
                                Set_options()
                            Case "Opt"
                                Password_save = Trim(tstr2)
                            Case Else
                        End Select
                    End If
                    ' The location is applied again after every keyed line, so the window finishes
                    ' at the last limited loc0.
                    Me.Location = loc0
                End If

            Loop

            FileClose(1)

        Catch EX As Exception
            ' Releases file number 1 after any error. Values read before the failing line stay
            ' applied.
            FileClose(1)
            MessageBox.Show(EX.Message)
        End Try

    End Sub

    Private Sub Load_month_log_Click(sender As Object, e As EventArgs) Handles Load_month_log.Click

        ' Builds the name from today's year and month in yyyy-MM form under Logs_dir. This matches
        ' the VaneLog*.TXT pattern used by the other-log dialog.
        LogFile = Logs_dir & "\VaneLog_" & Date.Today.ToString("yyyy-MM") & ".TXT"
        List_Vanelog(0)

    End Sub

    Private Sub Load_other_log_Click(sender As Object, e As EventArgs) Handles Load_other_log.Click
        Dim openfd1 As New OpenFileDialog
        openfd1.InitialDirectory = Logs_dir
        openfd1.Filter = "(VaneLog*.TXT)|VaneLog*.TXT"

        ' Only a confirmed dialog with a file name changes LogFile, so cancelling keeps the
        ' previous log.
        If openfd1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If openfd1.FileName <> "" Then
                LogFile = openfd1.FileName

                List_Vanelog(0)
            End If
        End If

    End Sub

    Private Sub RS232_SETUP(sender As Object, e As EventArgs) Handles Set_Com_Port.Click
        Dim RS232_setup As New ComPort

        RS232_setup.ShowDialog()

        ' The port is reopened with the possibly changed Porta and Baudrate only when
        ' Form_ret_value is 0 after the modal ComPort dialog closes.
        If Form_ret_value = 0 Then
            OpenComPort()
        End If
    End Sub
    Public Sub OpenComPort()

        ' Closing first lets new settings apply to a port that may already be open. The port is
        ' set to 8 data bits, no parity and one stop bit, with 20 ms read and write timeouts. If
        ' opening fails, a message is shown and the port stays closed.
        GlobalVariables.SerialPort1.Close()
        Try
            If Not SerialPort1.IsOpen Then
                GlobalVariables.SerialPort1.PortName = Porta
                GlobalVariables.SerialPort1.BaudRate = Baudrate
                GlobalVariables.SerialPort1.Parity = Parity.None
                GlobalVariables.SerialPort1.DataBits = 8
                GlobalVariables.SerialPort1.StopBits = StopBits.One
                GlobalVariables.SerialPort1.ReadTimeout = 20
                GlobalVariables.SerialPort1.WriteTimeout = 20
                GlobalVariables.SerialPort1.Open()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub CloseComPort()
        Try
            ' The Using block disposes the shared SerialPort1 on exit, after waiting with no time
            ' limit until BytesToWrite reaches 0. Only UnauthorizedAccessException is caught;
            ' other exceptions go to the caller.
            Using GlobalVariables.SerialPort1
                If GlobalVariables.SerialPort1 IsNot Nothing Then
                    If GlobalVariables.SerialPort1.IsOpen = True Then
                        While GlobalVariables.SerialPort1.BytesToWrite > 0
                            ''Wait until all the characters are sent. We don't try to close the port in the meantime since there will be an exception. It is better to force the user to wait until the port is closed as the intended device if it not will AFAIK cause a handshake mismatch next time that the port is opened again.

                        End While
                    End If
                End If
            End Using
            Debug.WriteLine(GlobalVariables.SerialPort1.PortName & " close " & GlobalVariables.SerialPort1.BaudRate)
        Catch exc As UnauthorizedAccessException

        End Try
    End Sub

    Private Sub ΡΥΘΜΙΣΗΚΑΙΕΛΕΓΧΟΣWIFIToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WiFiToolStripMenuItem.Click
        Dim wiset As New WiFi_Setup

        ' Timer2 is paused while the modal WiFi_Setup dialog is open and resumes when it closes.
        Timer2.Stop()
        wiset.ShowDialog()
        Timer2.Start()

    End Sub

    Private Sub HEXTERMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HEXTERMToolStripMenuItem.Click
        ' The terminal reads the same port, so this form neither reads nor sends while it is open.
        Timer1.Stop()
        Timer2.Stop()
        Using Term As New HEXTERM
            Term.ShowDialog()
        End Using
        ' Both timers resume only after the terminal has closed and been disposed.
        Timer1.Start()
        Timer2.Start()
    End Sub
End Class
