' Lets the user choose a serial port from the ports present on the machine. The choice goes into
' the shared Porta, and the shared Form_ret_value records which button closed the form. The port
' list is rebuilt on load and again on each Refresh click.
Imports TelmeTra.GlobalVariables
Public Class ComPort
    Public Shared ReadOnly Property SerialPort1 As IO.Ports.SerialPort = GlobalVariables.SerialPort1
    Public Shared data_available As String

    Private Sub RS232_SETUP_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Call Loadports()
    End Sub
    Private Sub Loadports()

        ' Get a list of serial port names.
        Dim ports() As String = IO.Ports.SerialPort.GetPortNames
        ' Array.Sort uses culture string order, so COM10 sorts before COM2.
        Array.Sort(ports)
        CombPort.DataSource = ports
        CombPort.DropDownStyle = ComboBoxStyle.DropDownList
        CombPort.DroppedDown = True
        ' With no ports present, the bound list is empty and Porta becomes Nothing.
        Porta = CombPort.SelectedItem
    End Sub
    Private Sub OKclick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' The caller reading Form_ret_value sees 0 for OK and 2 for Cancel.
        Form_ret_value = 0
        Me.Close()
        Porta = CombPort.SelectedItem
    End Sub


    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Form_ret_value = 2
        MyClass.Close()

    End Sub

  
    Private Sub Refresh_Button_Click(sender As Object, e As EventArgs) Handles Refresh_Button.Click
        Call Loadports()
    End Sub
End Class
