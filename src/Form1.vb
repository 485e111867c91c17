Imports System.Data.OleDb
Imports System.Threading.Thread
Imports System.IO

Public Class Form1
    Dim piest_buffer As New List(Of String)
    Dim tempMessage As String
    Dim RS232_Send As Boolean = False       'TRUE, LED. False=USB
    Dim blink_LED As Boolean = False        'Blink the BLUE LED for USB to COM/

    Dim path As String = "C:\ProgramData\WiFi Drip\"


    Dim toDBbuffer(62, 62) As String      '63 Fields      63files. Same time 62 files, last one is from CLK_command or SERIAL_command 
    Dim DBbuffer As New DataTable


    Dim ConfigLoaded As Boolean = False
    Dim cnSettings As OleDbConnection
    Dim tSettings As DataTable
    Dim TestMode As Boolean = False

    Dim AddressInput As Integer     'Input from RCB from drop 1 - 63  Frame.AD


    'Add connection string to config
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>
    Dim Data_Available As Boolean
    Dim Data_Input_Buffer As String

    Dim frmCount As Integer
    Private allForms(4) As Form
    Dim lastFormName As String


    ''' <summary>
    ''' A form is matched to an open child by Name only. A match activates the open one and closes
    ''' the passed instance. Every other child is hidden.
    ''' </summary>
    Private Sub OpenNewForms(ByVal Form As Form)

        Dim exists As Boolean = False
        ' loop the forms 
        For Each mdiForm As Form In allForms

            If Form.Name = mdiForm.Name Then
                'if the form is already open then make it active
                mdiForm.Activate()
                Form.Close()
                exists = True
            Else
                'if the form is no open then set the form to not be active
                mdiForm.Hide()
            End If

        Next

        If exists = False Then
            'if the form is not open already then open it
            For frmCount = 0 To 4
                ' The new form goes into the first empty slot. If two consecutive slots hold the
                ' same name, frmCount = 5 ends the loop without storing it.
                If allForms(frmCount) Is Nothing Then
                    allForms(frmCount) = Form
                    lastFormName = ""
                    Exit For
                Else
                    If Not lastFormName = allForms(frmCount).Name Then
                        lastFormName = allForms(frmCount).Name
                    Else
                        frmCount = 5
                    End If
                End If
            Next
            Form.Show()
            Form.Dock = DockStyle.Fill
            Form.MdiParent = Me

        End If
        Form = Nothing
    End Sub

    ''' <summary>
    ''' Forms close in slot order. Setting i = 5 stops at the first empty slot, so forms stored
    ''' after a gap are not closed here.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        For i = 0 To 4
            If Not allForms(i) Is Nothing Then
                Dim Destroy As Form = allForms(i)
                Destroy.Close()
                allForms(i) = Nothing
            Else
                i = 5
            End If
        Next


    End Sub


    ''' <summary>
    ''' No terminator is appended. Callers must add vbCr where the controller expects one.
    ''' </summary>
    Private Sub sendBlockInfo(ByVal myMessage As String)
        ComPort.SerialPort1.Write(myMessage)
    End Sub


#Region "Menu Items"
    Private Sub ComPortToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ComPort.Visible = True
    End Sub

    Private Sub CtrlBToolStripMenuItem_Click(sender As Object, e As EventArgs)
        'NOT USED
        MsgBox("Not Used")

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs)

    End Sub


    Private Sub CtrlDToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Form4.Visible = True
    End Sub

    Private Sub Dance1ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        formT.Visible = True
    End Sub
#End Region

    ''' <summary>
    ''' Children larger than the client area are shrunk to fit. They are never grown back.
    ''' </summary>
    Private Sub Form1_ClientSizeChanged(sender As Object, e As EventArgs) Handles Me.ClientSizeChanged
        For Each c As Form In Me.MdiChildren
            If Me.ClientSize.Width < c.Width Then
                c.Width = Me.ClientSize.Width
            End If

            If Me.ClientSize.Height < c.Height Then
                c.Height = Me.ClientSize.Height
            End If
        Next
    End Sub

    Private Sub WiFiToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim WiFi_Setup As New WiFi_Setup
        OpenNewForms(WiFi_Setup)
    End Sub
End Class
