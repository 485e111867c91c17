Imports System.IO
Imports System.IO.Ports
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading

Public Class WiFi_Setup
    Dim onePress As Boolean = True
    Dim dirCommand As Boolean = False
    Dim dirCounter As Integer
    ''' <summary>
    ''' gridSetup reads and CellLeave writes from index 2, one entry per cell. More than 6 cells
    ''' run past the array.
    ''' </summary>
    Dim writeData() As String = {"SSID", "#PASSWORD", "SERVER", "", "QUIT", "DIR", "SCRIPT", "END"}
    ''' <summary>
    ''' Starts at 2 so the first grid cell shows "SERVER". Both grid routines reset it to 0
    ''' afterwards.
    ''' </summary>
    Dim WiFi_Script_Counter As Integer = 2
    Private Sub RabbitWiFi()
        Button2.Visible = True
    End Sub

    Private Sub enable()
        WiFi_File.Enabled = True

        WiFi_SSID.Enabled = True

        WiFi_Password.Enabled = True

        WiFi_IP.Enabled = True

    End Sub


    Private Sub RTS()
        onePress = False
    End Sub


    Private Sub WiFi_Setup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        gridSetup()
    End Sub


    Private Sub File_Save_Click(sender As Object, e As EventArgs) Handles File_Save.Click
        Dim contents As String = File_Save_txt.Text
        contents = contents.Replace(vbNewLine, vbCrLf)

        ' The path is relative to the working directory. WriteAllText throws if the scripts folder
        ' does not exist.
        System.IO.File.WriteAllText("scripts\WIFI.SCR", contents)
    End Sub


    Private Sub FileLoad_Click(sender As Object, e As EventArgs) Handles FileLoad.Click
        File_Save_txt.Text = System.IO.File.ReadAllText("scripts\WIFI.SCR")
        FileName_label.Text = "scripts\WIFI.SCR"
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        enable()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        RabbitWiFi()
    End Sub



    Private Sub WiFi_Send_Click(sender As Object, e As EventArgs) Handles WiFi_Send.Click
        If Not ComPort.SerialPort1.IsOpen Then MessageBox.Show("ΠΡΟΒΛΗΜΑ ΣΤΗΝ ΣΕΙΡΙΑΚΗ ΘΥΡΑ") : Exit Sub

        ' Each Sleep blocks the UI thread. With the 80 ms per character below, a 15-character IP
        ' adds 1.2 s on top of the fixed pauses.
        ComPort.SerialPort1.Write("SSID=" & WiFi_SSID.Text & vbCr)
        Thread.Sleep(500)
        ComPort.SerialPort1.Write("#PASSWORD=" & WiFi_Password.Text & vbCr)

        Thread.Sleep(500)

        Dim ch As Char
        Dim count As Integer = 0
        ' The IP text goes out one character at a time, then a carriage return ends it.
        For Each ch In WiFi_IP.Text
            ComPort.SerialPort1.Write(ch)
            Thread.Sleep(80)

            count = count + 1


        Next
        ComPort.SerialPort1.Write(vbCr)

        'how char of VBcr
        MsgBox(WiFi_IP.Text)

        'SERVER=
        Thread.Sleep(400)
        'QUIT

        'DIR

        For Each row As DataGridViewRow In WiFi_WriteGrid.Rows
            ' Each cell value is followed by a carriage return. There are 10 ms before each cell
            ' and 500 ms after each row.
            For Each cell As DataGridViewCell In row.Cells
                Thread.Sleep(10)

                ComPort.SerialPort1.Write(cell.Value)
                ComPort.SerialPort1.Write(vbCr)
            Next
            Thread.Sleep(500)

        Next
    End Sub

    Private Sub WiFi_File_Click(sender As Object, e As EventArgs) Handles WiFi_File.Click
        If Not ComPort.SerialPort1.IsOpen Then MessageBox.Show("ΠΡΟΒΛΗΜΑ ΣΤΗΝ ΣΕΙΡΙΑΚΗ ΘΥΡΑ") : Exit Sub
        onePress = False
        rcb_file.Hide()
        ' Timer2 is disabled first, so its Tick cannot send "Q" while the script command is going
        ' out.
        Timer2.Enabled = False
        ComPort.SerialPort1.Write("SCR WIFI.SCR" & vbCr)
        Thread.Sleep(500)
    End Sub

    ''' <summary>
    ''' This is a two-tick sequence. dirCounter = 1 arms dirCommand, then the next tick sends "Q"
    ''' once and resets both.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If dirCommand = True Then           ' this is to send the quit command when doing a file print from the RCB
            ComPort.SerialPort1.Write("Q" & vbCr)     ' a quit command NEEDS (vbCr) to work properly
            dirCounter = 0
            dirCommand = False              ' this keeps this line of code from running again until the TEST files are printed again
        End If
        If dirCounter = 1 Then              ' this probably needs a 2 second delay at end of every print from every node on the COM port
            dirCommand = True

        End If
    End Sub

    Private Sub gridSetup()
        WiFi_WriteGrid.ColumnCount = 1
        WiFi_WriteGrid.AllowUserToAddRows = False
        WiFi_WriteGrid.RowCount = 6
        WiFi_WriteGrid.RowHeadersVisible = False
        WiFi_WriteGrid.BackgroundColor = Color.White
        WiFi_WriteGrid.BorderStyle = BorderStyle.None
        WiFi_WriteGrid.ColumnHeadersVisible = False
        WiFi_WriteGrid.Columns(0).DefaultCellStyle.BackColor = Color.White
        WiFi_WriteGrid.Columns(0).DefaultCellStyle.ForeColor = Color.Black

        For Each row As DataGridViewRow In WiFi_WriteGrid.Rows
            For Each cell As DataGridViewCell In row.Cells

                cell.Value = writeData(WiFi_Script_Counter)
                WiFi_Script_Counter += 1
                ' Loading waits 100 ms per cell before the form appears.
                Thread.Sleep(100)
            Next

        Next

        WiFi_Script_Counter = 0
    End Sub

    Private Sub WiFi_WriteGrid_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles WiFi_WriteGrid.CellLeave
        'To Save the new values added to the cells of Write Data Grid to their respective cells 
        'And update those changes into the DataGridView
        For Each row As DataGridViewRow In WiFi_WriteGrid.Rows
            For Each cell As DataGridViewCell In row.Cells

                ' Grid cell k writes writeData(k + 2), where gridSetup filled it from.
                writeData(WiFi_Script_Counter + 2) = cell.Value
                WiFi_Script_Counter += 1
            Next

        Next

        WiFi_Script_Counter = 0

    End Sub
End Class
