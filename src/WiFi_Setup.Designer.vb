<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WiFi_Setup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.WiFi_SSID = New System.Windows.Forms.TextBox()
        Me.WiFi_Password = New System.Windows.Forms.TextBox()
        Me.WiFi_IP = New System.Windows.Forms.TextBox()
        Me.WiFi_WriteGrid = New System.Windows.Forms.DataGridView()
        Me.WiFi_Send = New System.Windows.Forms.Button()
        Me.WiFi_File = New System.Windows.Forms.Button()
        Me.rcb_file = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.File_Save_txt = New System.Windows.Forms.TextBox()
        Me.FileName_label = New System.Windows.Forms.Label()
        Me.File_Save = New System.Windows.Forms.Button()
        Me.FileLoad = New System.Windows.Forms.Button()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.WiFi_WriteGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "SSID"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "PASSWORD"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "IP"
        '
        'WiFi_SSID
        '
        Me.WiFi_SSID.Enabled = False
        Me.WiFi_SSID.Location = New System.Drawing.Point(90, 12)
        Me.WiFi_SSID.Name = "WiFi_SSID"
        Me.WiFi_SSID.Size = New System.Drawing.Size(180, 20)
        Me.WiFi_SSID.TabIndex = 0
        '
        'WiFi_Password
        '
        Me.WiFi_Password.Enabled = False
        Me.WiFi_Password.Location = New System.Drawing.Point(90, 38)
        Me.WiFi_Password.Name = "WiFi_Password"
        Me.WiFi_Password.Size = New System.Drawing.Size(180, 20)
        Me.WiFi_Password.TabIndex = 1
        '
        'WiFi_IP
        '
        Me.WiFi_IP.Enabled = False
        Me.WiFi_IP.Location = New System.Drawing.Point(90, 64)
        Me.WiFi_IP.Name = "WiFi_IP"
        Me.WiFi_IP.Size = New System.Drawing.Size(180, 20)
        Me.WiFi_IP.TabIndex = 2
        '
        'WiFi_WriteGrid
        '
        Me.WiFi_WriteGrid.Location = New System.Drawing.Point(12, 94)
        Me.WiFi_WriteGrid.Name = "WiFi_WriteGrid"
        Me.WiFi_WriteGrid.Size = New System.Drawing.Size(258, 140)
        Me.WiFi_WriteGrid.TabIndex = 3
        '
        'WiFi_Send
        '
        Me.WiFi_Send.Location = New System.Drawing.Point(286, 10)
        Me.WiFi_Send.Name = "WiFi_Send"
        Me.WiFi_Send.Size = New System.Drawing.Size(100, 26)
        Me.WiFi_Send.TabIndex = 4
        Me.WiFi_Send.Text = "SEND"
        Me.WiFi_Send.UseVisualStyleBackColor = True
        '
        'WiFi_File
        '
        Me.WiFi_File.Enabled = False
        Me.WiFi_File.Location = New System.Drawing.Point(286, 42)
        Me.WiFi_File.Name = "WiFi_File"
        Me.WiFi_File.Size = New System.Drawing.Size(100, 26)
        Me.WiFi_File.TabIndex = 5
        Me.WiFi_File.Text = "SCR WIFI.SCR"
        Me.WiFi_File.UseVisualStyleBackColor = True
        '
        'rcb_file
        '
        Me.rcb_file.AutoSize = True
        Me.rcb_file.Location = New System.Drawing.Point(392, 48)
        Me.rcb_file.Name = "rcb_file"
        Me.rcb_file.Text = "WIFI.SCR"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(286, 74)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 26)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "SETUP"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(286, 106)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 26)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "ENABLE"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'File_Save_txt
        '
        Me.File_Save_txt.Location = New System.Drawing.Point(12, 266)
        Me.File_Save_txt.Multiline = True
        Me.File_Save_txt.Name = "File_Save_txt"
        Me.File_Save_txt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.File_Save_txt.Size = New System.Drawing.Size(374, 150)
        Me.File_Save_txt.TabIndex = 8
        '
        'FileName_label
        '
        Me.FileName_label.AutoSize = True
        Me.FileName_label.Location = New System.Drawing.Point(12, 246)
        Me.FileName_label.Name = "FileName_label"
        Me.FileName_label.Text = "scripts\WIFI.SCR"
        '
        'File_Save
        '
        Me.File_Save.Location = New System.Drawing.Point(180, 422)
        Me.File_Save.Name = "File_Save"
        Me.File_Save.Size = New System.Drawing.Size(100, 26)
        Me.File_Save.TabIndex = 9
        Me.File_Save.Text = "SAVE"
        Me.File_Save.UseVisualStyleBackColor = True
        '
        'FileLoad
        '
        Me.FileLoad.Location = New System.Drawing.Point(286, 422)
        Me.FileLoad.Name = "FileLoad"
        Me.FileLoad.Size = New System.Drawing.Size(100, 26)
        Me.FileLoad.TabIndex = 10
        Me.FileLoad.Text = "LOAD"
        Me.FileLoad.UseVisualStyleBackColor = True
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1000
        '
        'WiFi_Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 460)
        Me.Controls.Add(Me.FileLoad)
        Me.Controls.Add(Me.File_Save)
        Me.Controls.Add(Me.FileName_label)
        Me.Controls.Add(Me.File_Save_txt)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.rcb_file)
        Me.Controls.Add(Me.WiFi_File)
        Me.Controls.Add(Me.WiFi_Send)
        Me.Controls.Add(Me.WiFi_WriteGrid)
        Me.Controls.Add(Me.WiFi_IP)
        Me.Controls.Add(Me.WiFi_Password)
        Me.Controls.Add(Me.WiFi_SSID)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "WiFi_Setup"
        Me.Text = "WiFi Setup"
        CType(Me.WiFi_WriteGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents WiFi_SSID As TextBox
    Friend WithEvents WiFi_Password As TextBox
    Friend WithEvents WiFi_IP As TextBox
    Friend WithEvents WiFi_WriteGrid As DataGridView
    Friend WithEvents WiFi_Send As Button
    Friend WithEvents WiFi_File As Button
    Friend WithEvents rcb_file As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents File_Save_txt As TextBox
    Friend WithEvents FileName_label As Label
    Friend WithEvents File_Save As Button
    Friend WithEvents FileLoad As Button
    Friend WithEvents Timer2 As Timer
End Class
