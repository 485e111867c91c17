' Declares the private state that the main form's event handlers share: setup and log flags, mouse
' coordinates, refresh and send counters, folder paths and a large set of node data. Node data
' lives in separate arrays. The one-dimensional arrays hold one value per element, and the
' two-dimensional ones add a second index. Another group of arrays shares the Exelist_ prefix and
' has its own size counter. The WithEvents controls near the end, including the serial port and
' two timers, let handler methods bind to their events through Handles clauses. Every array here
' starts as Nothing, so it must be sized with ReDim or assigned before any element is used.
Option Explicit On
Imports System.IO
Imports System.IO.Ports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These three arrays are declared separately, so code that reads a box, its label and its text
    ''' with one index needs all three sized to the same bounds.
    ''' </summary>
    Dim parambox() As TextBox                       ' setup params select 
    Dim boxlabel() As Label                         ' setup labels
    Dim labeltxt() As String                        ' setup labels text
    Dim Voltage As Single                           ' pulse value setup

    ''' <summary>
    ''' Byte flags and counters hold 0 to 255. With VB's default overflow checking, storing a result
    ''' outside that range raises an OverflowException instead of wrapping to 0.
    ''' </summary>
    Dim Last_Dest As Byte                           ' log flags
    Dim Last_Vstatus As Byte
    Dim temp_str As String

    Dim Last_send_timeout As Byte                   ' last timeout value set

    Dim Send_TXbuf_RFS As Byte                      ' RFS Sending flags
    Dim Send_Time_RFS As Byte

    Dim Password_text As String                     ' main
    Dim Password_save As String                     ' password
    Dim V24 As Byte
    Dim start_delay As Byte                         ' start name coounter
    Dim Masterno As Byte
    Dim Stored_Records_textbox_timeout As Byte      ' records stored
    Dim Vanename As String
    Dim Saveopt As String
    Dim pathFile As String                          ' image file name
    Dim LogFile As String
    Dim Data As Byte
    Dim message As String
    Dim Datalen As Byte

    Dim NeighbourIndex As Byte
    Dim NodeIndex As Byte   ' set in process_file  
    Dim VaneIndex As Byte   ' node and vane no

    Dim age As Single       ' time for delay
    ''' <summary>
    ''' A Char holds exactly one UTF-16 character, so a message id compared against it is a single
    ''' character, not a string.
    ''' </summary>
    Dim Mesgid As Char      ' used for validity
    Dim Status As Integer   ' used for processing
    Dim Alarm As Integer    ' used for processing

    Dim Tempbyte As Byte
    ''' <summary>
    ''' TimeSpan is a structure, so log_tim and RTC start as zero-length spans and never hold
    ''' Nothing.
    ''' </summary>
    Dim log_tim As TimeSpan
    Dim Thismonth As Integer
    Dim Thisday As Integer
    Dim Logday As Integer
    Dim Temp As Integer
    Dim RTC As TimeSpan

    Dim Mposx As Integer   'used for mouse location
    Dim Mposy As Integer   'used for mouse location
    Dim xpos1 As Integer   'used for mouse selection
    Dim ypos1 As Integer   'used for mouse selection
    Dim xpos2 As Integer   'used for mouse selection
    Dim ypos2 As Integer   'used for mouse selection

    ''' <summary>
    ''' buttonused and Bused are plain Button references without WithEvents, so storing a button in
    ''' them hooks no handler.
    ''' </summary>
    Dim buttonused As Button

    Dim Message_Box As TextBox
    Dim Refresh_Time As Byte                        ' refresh timeout
    Dim Refresh_Req As Byte                         ' refresh 16 clock
    Dim Node_cnt As Byte                            'scan no for nodes
    Dim sec_cnt As Byte                             ' secs for refresh
    ''' <summary>
    ''' Prog_timout, Options_val, valuesize, length, RXlen and TXlen are Short, limited to -32768
    ''' through 32767.
    ''' </summary>
    Dim Prog_timout As Short
    Dim Send_mode As Byte
    Dim Task_pnt As Byte                            ' pointer
    Dim Options_val As Short
    ''' <summary>
    ''' Point is a structure, so CurrentPoint, LineStart and LineEnd start at (0,0), while Canvas
    ''' stays Nothing until a Graphics object is assigned.
    ''' </summary>
    Dim CurrentPoint As Point
    Dim Canvas As Graphics
    Dim LineStart As Point
    Dim LineEnd As Point
    Dim valuesize As Short
    Dim length As Short
    Dim Logrfs As Boolean
    Dim Progs_dir As String
    Dim Logs_dir As String
    Dim Init_dir As String
    Dim RXlen As Short
    Dim TXlen As Short
    Dim SerialPort_Error As Byte

    Dim Bused As Button
    Dim boxA() As TextBox
    Dim boxB() As TextBox
    Dim boxC() As TextBox
    Dim boxD() As TextBox
    Dim boxE() As TextBox
    Dim Vane() As Label
    Dim Vlit() As Label
    Dim VaneDurLabels() As Label
    Dim VaneNextLabels() As Label
    Dim node_Box() As Button
    Dim Ninfo() As Label
    Dim Node_Location() As Point
    ''' <summary>
    ''' Each Node_ array is a separate object. Resizing one does not resize the others, so code that
    ''' grows or clears them has to treat all of them alike to keep a given index pointing at
    ''' matching entries.
    ''' </summary>
    Dim Node_Sensor() As Byte
    Dim Node_netimeout() As Short
    Dim Node_ComTimeout() As Short
    Dim Node_show() As Byte
    Dim Node_steps_stored() As Byte
    Dim Node_steps_transmited() As Byte
    Dim Node_steps_verified() As Byte
    Dim Node_steps_cnt() As Byte
    ''' <summary>
    ''' For the two-dimensional arrays, ReDim Preserve can change only the last dimension. Growing
    ''' the first dimension means allocating a new array and copying the entries over.
    ''' </summary>
    Dim Node_vane_steps(,) As Byte
    Dim Node_state() As Byte
    Dim Node_battery() As Short
    Dim Node_RTC() As Integer
    Dim Node_Next() As Integer
    Dim Node_Vers() As Integer
    Dim Node_Temp() As Byte
    Dim Node_vane(,) As Byte
    Dim Node_Prg_time(,) As Integer
    Dim Node_Prg_day(,) As Byte
    Dim Node_Prg_Every(,) As Byte
    Dim Node_Prg_vane(,) As Byte
    Dim Node_Prg_Vanno(,) As Short
    Dim Node_Prg_dur(,) As Integer
    Dim Node_nb(,) As Byte
    Dim Node_rs(,) As Byte
    Dim Node_Log_timeout() As Short
    Dim Node_Rtcrfs() As Byte
    Dim Node_Humidity() As Byte
    ''' <summary>
    ''' Exelist_Size is a count kept apart from the arrays' own lengths. It need not equal UBound +
    ''' 1 of any Exelist_ array.
    ''' </summary>
    Dim Exelist_time() As Integer
    Dim Exelist_vane() As Integer
    Dim Exelist_dur() As Integer
    Dim Exelist_Group() As Integer
    Dim Exelist_Mult() As Integer
    Dim Exelist_Every() As Byte
    Dim Exelist_Day() As Integer
    Dim Exelist_Size As Integer

    ''' <summary>
    ''' This is the only field here declared Public. The other Dim fields are Private to the form.
    ''' </summary>
    Public nodeRecordList() As NodeRecord

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new object to one of these fields moves its Handles-clause
    ''' handlers to that object automatically. Setting the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FILEToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SetupToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Set_Com_Port As ToolStripMenuItem
    Friend WithEvents LoadImageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Set_Nodes_Vanes_MenuItem As ToolStripMenuItem
    Friend WithEvents Show_nodes As CheckBox
    Friend WithEvents Show_net As CheckBox
    Friend WithEvents Show_vanes As CheckBox
    Friend WithEvents ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Timer1 As Timer
    ''' <summary>
    ''' SerialPort raises DataReceived on a thread-pool thread, so a handler that updates controls
    ''' must marshal to the UI thread, for example through Invoke.
    ''' </summary>
    Friend WithEvents SerialPort1 As IO.Ports.SerialPort
    Friend WithEvents RichTextBox2 As RichTextBox
    Friend WithEvents Net_test_MenuItem As ToolStripMenuItem
    Friend WithEvents Start_Check_net As Button
    Friend WithEvents Net_Panel As Panel
    Friend WithEvents Normal_Panel As Panel
    Friend WithEvents NetExitButton As Button
    Friend WithEvents Programm_RichTextBox As RichTextBox
    Friend WithEvents Timer2 As Timer
    Friend WithEvents Stop_Check_net As Button
    Friend WithEvents Send_programm_MenuItem As ToolStripMenuItem
    Friend WithEvents Send_progarm_panel As Panel
    Friend WithEvents Send_exit_Button As Button
    Friend WithEvents ΑΡΧΕΙΟToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ΣΩΣΙΜΟToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ΦΟΡΤΩΜΑToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Show_info As CheckBox
    Friend WithEvents Show_Lines As CheckBox
    Friend WithEvents Settings_panel As Panel
    Friend WithEvents Settings_panel_exit As Button
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents Test_Mode_CheckBox As CheckBox
    Friend WithEvents Title_RichTextBox As RichTextBox
    Friend WithEvents Send_panel_title As TextBox
    Friend WithEvents Process1 As Process
    Friend WithEvents Vane_ContextMenuStrip As ContextMenuStrip
    Friend WithEvents VANEONToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Vane_control_Panel As Panel
    Friend WithEvents VCP_Vave_on_time As TextBox
    Friend WithEvents VCP_Vave_on As Button
    Friend WithEvents VCP_Vave_off As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents VCP_Vave_List As Button
    Friend WithEvents ΕΞΟΔΟΣToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Load_month_log As ToolStripMenuItem
    Friend WithEvents List_per_Hour As ToolStripMenuItem
    Friend WithEvents Wifi2_button As Button
    Friend WithEvents Wifi8_button As Button
    Friend WithEvents Panel10 As Panel

End Class
