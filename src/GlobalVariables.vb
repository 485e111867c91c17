''' <summary>
''' Holds program-wide shared state that forms reach through Imports: the chosen port name (default
''' "com1"), baud rate 115200, and the one SerialPort instance that ComPort also exposes. vanepar
''' and Grouppar have upper bound 99, so each holds 100 entries indexed 0 to 99. The structures are
''' value types, so writing vanepar(i).Vnode changes the array element in place. An item read from
''' Wprograms, however, is a copy and must be stored back to change the list. Dialogs set
''' Form_ret_value to report how they closed, as ComPort does.
''' </summary>
Public Class GlobalVariables
    Public Shared Porta As String = "com1"
    Public Shared Baudrate As Integer = 115200
    Public Shared SerialPort1 As New System.IO.Ports.SerialPort
    Public Shared Vane_no As Integer = 100
    Public Shared Group_no As Integer = 90
    Public Shared vanepar(99) As vpar
    Public Shared Grouppar(99) As Gpar
    Public Shared Wprograms As New List(Of Wprogramm)
    Public Shared Last_dir As String
    Public Shared Root_dir As String
    Public Shared SizeX As Integer
    Public Shared SizeY As Integer
    Public Shared Prog_File As String
    Public Shared picturefile As String
    Public Shared ApName As String
    Public Shared SaveRFS As Boolean
    Public Shared Form_ret_value As Byte
    Public Shared Technician As Boolean
    Public Shared G_percent As String
    Structure vpar

        Dim Location As Point
        Dim Vnode As Short
        Dim Minflow As Short
        Dim Maxflow As Short
        Dim Humidity As Short
        Dim Sensor As Short
        Dim Rain As Short
        Dim Prog_Shift As Short
        Dim PpLit As Short
        Dim Ch_Delay As Short
        Dim Vdescr As String
        Dim Vdur_S As Integer
        Dim Vlit_C As Integer
        Dim Vdur_C As Integer
        Dim Log_time As String
        Dim Next_time As Integer
        Dim Next_day As Byte
        Dim Next_descr As String
        Dim LperM As Integer
        Dim Vstatus As Byte
        Dim Flowstat As Byte
        Dim Logrfs As Byte
    End Structure
    Structure Gpar
        Dim Multi As Short
        Dim Vperc As Short
        Dim Vstring As String
    End Structure
    Structure Wprogramm
        Dim time As DateTime
        Dim Ugroup As Integer
        Dim progno As Integer
        Dim Dperc As Byte
        Dim Every As Byte
        Dim Day As Byte
    End Structure
End Class
