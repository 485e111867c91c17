Partial Public Class HEXTERM
    Dim Hexstr As String = "04 32 30 34 35 36"
    Dim bytes As List(Of Byte)
    ''' <summary>
    ''' Holds up to 129 bytes (indices 0 to 128), so one line can send at most 129 hex pairs.
    ''' </summary>
    Dim buffer(128) As Byte
    Dim length As Int16

    ''' <summary>
    ''' Only indices 1 to 20 are used, so a line's index matches the number shown on its send
    ''' button.
    ''' </summary>
    Dim textbox(21) As TextBox    'define textbox line
    Dim textbut(21) As Button    'define butten line
    Dim Buttonused As Button    'button have touched

    Private Sub HEXTERM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Timer1.Interval = 200
        ' The lines must exist before loadtxt fills them, or it would write into empty array
        ' slots.
        Create_lines()   'create the lines of textbox and butten
        loadtxt()   'Load the text before
    End Sub

    Private Sub HEXTERM_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        savetxt()    'Save the text for next loading
    End Sub

    Private Sub HEXTERM_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The log box starts at x 563, so only its width follows the form and the lines keep their
        ' space.
        RichTextBox1.Width = Me.Width - 591
    End Sub

    Private Sub Create_lines()
        Dim Temp_X, Temp_Y As Integer
        Dim PR_X As Integer = 12
        Dim PR_Y As Integer = 0
        For i As Integer = 1 To 20
            Temp_X = PR_X : Temp_Y = PR_Y + (i * 25)    'Every lines have 25 
            textbox(i) = New TextBox : textbox(i).Size = New System.Drawing.Size(500, 20) : textbox(i).Location = New System.Drawing.Point(Temp_X, Temp_Y)
            textbox(i).Name = "textb" & i : textbox(i).TextAlign = HorizontalAlignment.Left : textbox(i).Text = ""
            Me.Controls.Add(textbox(i))
            textbut(i) = New Button : textbut(i).FlatStyle = FlatStyle.Popup : textbut(i).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
            textbut(i).Size = New System.Drawing.Size(40, 19) : textbut(i).Location = New System.Drawing.Point(Temp_X + 505, Temp_Y)
            ' The button text is the line number, and sent_text parses it back to pick the
            ' textbox, so it must stay a plain number.
            textbut(i).Name = "Butt" & i : textbut(i).Text = i
            AddHandler textbut(i).Click, AddressOf Textbut_Click : Me.Controls.Add(textbut(i))
        Next
    End Sub

    Private Sub functiontest()
        Dim StrHex As String = ""   'Hex string to tranfer to bytes tranfer file
        Try     'Testing the function of bytes and string
            Dim A As String = "&H04&H32&H30&H" & StrHex & "30&H30&H30&H50&H56&H05"
            MsgBox("Original:   " & A & vbCrLf & "Tested  :   " & BytesToHexString(HexToBytes(A)))
        Catch ex As Exception      'display the error message
            MsgBox(ex.Message)
        End Try
    End Sub

    ' .HexToBytes - This function will take a "Hex" string and convert it into a bytes array
    Public Function HexToBytes(ByVal Hex As String) As Byte()
        Dim bytes As New List(Of Byte)
        If Not HexIsValid(FormatHex(Hex)) Then Throw New Exception("Invalid hexidecimal number cannot be converted!")
        ' For example, "&H04&H32" becomes "0432" and then the bytes 4 and 50.
        For i As Integer = 0 To FormatHex(Hex).Length - 1 Step 2
            'We use a step of two because we are processing two digits at a time.
            bytes.Add(Convert.ToByte(FormatHex(Hex).Substring(i, 2), 16))
        Next
        Return bytes.ToArray
    End Function

    ' .BytesToHexString - This function will take a bytes array and convert it into a hex format.
    Public Function BytesToHexString(ByVal Bytes() As Byte) As String
        Return "&H" & Replace(BitConverter.ToString(Bytes, 0), "-", "&H")
    End Function
    ' .HexIsValid - This function test if the string is really a hex string.
    Public Function HexIsValid(ByVal Hex As String) As Boolean
        ' Spaces fail this check, so spaced input is rejected. An empty string returns True.
        For Each c As String In Hex
            If ("0123456789ABCDEFabcdef".IndexOf(c, 0) = -1) Then Return False
        Next
        Return True
    End Function
    'FMT - This function will reformat the hex string so we don't have to worry about it.
    Public Function FormatHex(ByVal Hex As String) As String
        Hex = Replace(Hex, "&h", "")
        Hex = Replace(Hex, "&H", "")
        ' An odd length gets a leading zero, so "ABC" becomes "0ABC", which is 0A BC.
        If Len(Hex) Mod 2 = 1 Then Hex = "0" + Hex
        Return Hex
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Testr()
    End Sub

    Private Sub Testr()
        Dim A As String = "80"      'string Hex
        Dim B As Byte = Convert.ToByte(A, 16)   'tranfer to bytes
        RichTextBox1.Text = B.ToString      'Display the String value
        Dim bytes1 As New List(Of Byte)

        Dim Hex As String = "04 32 30 34 35 36" 'Original string want to tranfer
        Hex = Replace(Hex, " ", "") 'remove all the space(maybe remove the back spece of string
        If Len(Hex) Mod 2 = 1 Then Hex = "0" + Hex     'If the length of string is odd, let it become even that string can use every 2 chars to tranfer 
        Debug.WriteLine(Hex)
        For i As Integer = 0 To Hex.Length - 1 Step 2
            'We use a step of two because we are processing two digits at a time.
            bytes1.Add(Convert.ToByte(FormatHex(Hex).Substring(i, 2), 16))  'Add the transferd bytes data to list bytes()

        Next

        Dim DD As String
        For i As Integer = 0 To bytes1.Count - 1
            DD = bytes1(i).ToString("X")
            If DD.Length = 1 Then DD = "0" & DD
            Debug.WriteLine(DD)
        Next
    End Sub

    Private Sub Textbut_Click(sender As Object, e As EventArgs)
        Buttonused = sender
        Debug.WriteLine(Buttonused.Text)
        sent_text()
    End Sub

    Private Sub savetxt()
        Dim path As String = My.Computer.FileSystem.CurrentDirectory & "\Testdata.txt"
        Try
            Dim sw As New System.IO.StreamWriter(path)
            For i As Integer = 1 To 20
                ' Empty boxes are written as blank lines, so each text stays on its own line
                ' number.
                sw.Write(textbox(i).Text & vbCrLf)
            Next
            sw.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub loadtxt()
        Dim A As Integer = 1

        Dim path As String = My.Computer.FileSystem.CurrentDirectory & "\Testdata.txt"
        Try
            ' A missing file, as on the first run, only shows a message. Lines past 20 are
            ' skipped, and a shorter file leaves the remaining boxes as they were.
            FileOpen(1, path, OpenMode.Input)
            While Not EOF(1)
                If A < 21 Then textbox(A).Text = LineInput(1)
                A = A + 1
            End While
            FileClose(1)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        savetxt()
    End Sub

    Private Sub LoadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadToolStripMenuItem.Click
        loadtxt()
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim SerialByte As Byte = 0
        Dim DD As String
        Dim flag As Byte = 0
        If GlobalVariables.SerialPort1.IsOpen = True Then
            ' With a 2 ms timeout, the loop reads every byte already waiting and stops at the
            ' first timeout, so each tick's bytes go on one log line.
            GlobalVariables.SerialPort1.ReadTimeout = 2
            Do
                Try
                    SerialByte = GlobalVariables.SerialPort1.ReadByte()
                Catch ex As TimeoutException
                    Exit Do
                End Try
                RichTextBox1.SelectionColor = Drawing.Color.Red
                DD = SerialByte.ToString("X")
                ' Pads single digits, so 5 is shown as "05".
                If DD.Length = 1 Then DD = "0" & DD
                RichTextBox1.AppendText(DD & " ")
                flag = 1
            Loop
            ' A line break is added only when at least one byte arrived in this tick.
            If flag = 1 Then
                RichTextBox1.AppendText(vbCrLf)
                RichTextBox1.ScrollToCaret()
            End If
        End If
    End Sub

    Private Sub sent_text()
        Dim line_no As Int16 = Integer.Parse(Buttonused.Text)
        Debug.WriteLine(textbox(line_no).Text)
        RichTextBox1.SelectionColor = Drawing.Color.Blue
        RichTextBox1.AppendText(textbox(line_no).Text) : RichTextBox1.AppendText(vbCrLf)
        RichTextBox1.ScrollToCaret()
        Hexstr = textbox(line_no).Text
        Try
            str2buffer()
            ' Only the first length bytes of buffer are sent. A line that is not hex, that holds
            ' more than 129 bytes, or a closed port shows a message and sends nothing.
            GlobalVariables.SerialPort1.Write(buffer, 0, length)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub str2buffer()    'translate string to buffer arrary
        Hexstr = Replace(Hexstr, " ", "")
        ' For example, "04 32 30" becomes "043230", which fills buffer with 04 32 30 and sets
        ' length to 3. Characters other than hex digits throw a FormatException.
        If Len(Hexstr) Mod 2 = 1 Then Hexstr = "0" + Hexstr
        length = 0
        For i As Integer = 0 To Hexstr.Length - 1 Step 2
            'We use a step of two because we are processing two digits at a time.
            buffer(length) = Convert.ToByte(FormatHex(Hexstr).Substring(i, 2), 16)
            length = length + 1
        Next
    End Sub

    Private Sub str2bytes() 'translate string to bytes list
        Hexstr = Replace(Hexstr, " ", "")
        If Len(Hexstr) Mod 2 = 1 Then Hexstr = "0" + Hexstr
        For i As Integer = 0 To Hexstr.Length - 1 Step 2
            'We use a step of two because we are processing two digits at a time.
            bytes.Add(Convert.ToByte(FormatHex(Hexstr).Substring(i, 2), 16))
        Next
    End Sub
    Private Sub bytes2str() 'translate bytes list to string
        Dim temp As String
        For i As Integer = 0 To bytes.Count - 1
            temp = bytes(i).ToString("X")
            If temp.Length = 1 Then temp = "0" & temp
            Debug.WriteLine(temp)
        Next
    End Sub
End Class
