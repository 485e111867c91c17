<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComPort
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
        Me.CombPort = New System.Windows.Forms.ComboBox()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Refresh_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CombPort
        '
        Me.CombPort.FormattingEnabled = True
        Me.CombPort.Location = New System.Drawing.Point(12, 17)
        Me.CombPort.Name = "CombPort"
        Me.CombPort.Size = New System.Drawing.Size(85, 21)
        Me.CombPort.TabIndex = 0
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(125, 87)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(69, 29)
        Me.OKButton.TabIndex = 1
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Location = New System.Drawing.Point(125, 52)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(69, 29)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "CANCEL"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'Refresh_Button
        '
        Me.Refresh_Button.Location = New System.Drawing.Point(125, 17)
        Me.Refresh_Button.Name = "Refresh_Button"
        Me.Refresh_Button.Size = New System.Drawing.Size(69, 29)
        Me.Refresh_Button.TabIndex = 1
        Me.Refresh_Button.Text = "REFRESH"
        Me.Refresh_Button.UseVisualStyleBackColor = True
        '
        'ComPort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(206, 128)
        Me.ControlBox = False
        Me.Controls.Add(Me.Refresh_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CombPort)
        Me.Name = "ComPort"
        Me.Text = "Select Com Port"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CombPort As System.Windows.Forms.ComboBox
    Friend WithEvents OKButton As System.Windows.Forms.Button

    Friend WithEvents Cancel_Button As Button
    Friend WithEvents Refresh_Button As Button
End Class
