<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HEXTERM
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
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Box_COM_Send_Data = New System.Windows.Forms.GroupBox()
        Me.txt_COM_Send = New System.Windows.Forms.TextBox()
        Me.SendCOM = New System.Windows.Forms.Button()
        Me.Group_Internet = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Box_COM_Send_Data.SuspendLayout()
        Me.Group_Internet.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Font = New System.Drawing.Font("Consolas", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(563, 72)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(762, 526)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1337, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripMenuItem, Me.LoadToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.LoadToolStripMenuItem.Text = "Load"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 200
        '
        'Box_COM_Send_Data
        '
        Me.Box_COM_Send_Data.Controls.Add(Me.txt_COM_Send)
        Me.Box_COM_Send_Data.Controls.Add(Me.SendCOM)
        Me.Box_COM_Send_Data.Location = New System.Drawing.Point(923, 12)
        Me.Box_COM_Send_Data.Name = "Box_COM_Send_Data"
        Me.Box_COM_Send_Data.Size = New System.Drawing.Size(402, 54)
        Me.Box_COM_Send_Data.TabIndex = 4
        Me.Box_COM_Send_Data.TabStop = False
        Me.Box_COM_Send_Data.Text = "COM Send Data"
        '
        'txt_COM_Send
        '
        Me.txt_COM_Send.Location = New System.Drawing.Point(8, 22)
        Me.txt_COM_Send.Name = "txt_COM_Send"
        Me.txt_COM_Send.Size = New System.Drawing.Size(308, 20)
        Me.txt_COM_Send.TabIndex = 0
        '
        'SendCOM
        '
        Me.SendCOM.Location = New System.Drawing.Point(322, 19)
        Me.SendCOM.Name = "SendCOM"
        Me.SendCOM.Size = New System.Drawing.Size(72, 26)
        Me.SendCOM.TabIndex = 1
        Me.SendCOM.Text = "SEND"
        Me.SendCOM.UseVisualStyleBackColor = True
        '
        'Group_Internet
        '
        Me.Group_Internet.Controls.Add(Me.Button2)
        Me.Group_Internet.Location = New System.Drawing.Point(593, 12)
        Me.Group_Internet.Name = "Group_Internet"
        Me.Group_Internet.Size = New System.Drawing.Size(240, 54)
        Me.Group_Internet.TabIndex = 5
        Me.Group_Internet.TabStop = False
        Me.Group_Internet.Text = "Internet"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(8, 19)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 26)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "CLEAR"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 530)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(545, 68)
        Me.DataGridView1.TabIndex = 6
        '
        'Column1
        '
        Me.Column1.HeaderText = "Data"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 480
        '
        'HEXTERM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1337, 612)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Group_Internet)
        Me.Controls.Add(Me.Box_COM_Send_Data)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "HEXTERM"
        Me.Text = "HEXTERM"
        Me.Box_COM_Send_Data.ResumeLayout(False)
        Me.Box_COM_Send_Data.PerformLayout()
        Me.Group_Internet.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LoadToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Box_COM_Send_Data As GroupBox
    Friend WithEvents txt_COM_Send As TextBox
    Friend WithEvents SendCOM As Button
    Friend WithEvents Group_Internet As GroupBox
    Friend WithEvents Button2 As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
End Class
