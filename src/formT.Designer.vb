<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class formT
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DGV_Vanes = New System.Windows.Forms.DataGridView()
        Me.vane = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.node = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.L_MIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MAX_L = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PulsesPerLitreColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Delay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Humidity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sensor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rain = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Prog_Shift = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Save_Exit_Button = New System.Windows.Forms.Button()
        Me.Exit_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Send_descr_Button = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Send_values_Button = New System.Windows.Forms.Button()
        CType(Me.DGV_Vanes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_Vanes
        '
        Me.DGV_Vanes.AllowUserToResizeColumns = False
        Me.DGV_Vanes.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Vanes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_Vanes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Vanes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.vane, Me.node, Me.L_MIN, Me.MAX_L, Me.PulsesPerLitreColumn, Me.Delay, Me.Humidity, Me.Sensor, Me.Rain, Me.Prog_Shift, Me.Descr})
        Me.DGV_Vanes.Location = New System.Drawing.Point(7, 50)
        Me.DGV_Vanes.Name = "DGV_Vanes"
        Me.DGV_Vanes.RowHeadersVisible = False
        Me.DGV_Vanes.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Vanes.Size = New System.Drawing.Size(918, 539)
        Me.DGV_Vanes.TabIndex = 0
        '
        'vane
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.vane.DefaultCellStyle = DataGridViewCellStyle2
        Me.vane.HeaderText = "ΒΑΝΑ"
        Me.vane.MaxInputLength = 3
        Me.vane.Name = "vane"
        Me.vane.ReadOnly = True
        Me.vane.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.vane.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.vane.Width = 50
        '
        'node
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N0"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.node.DefaultCellStyle = DataGridViewCellStyle3
        Me.node.HeaderText = "ΚΟΜΒΟΣ"
        Me.node.MaxInputLength = 3
        Me.node.Name = "node"
        Me.node.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.node.Width = 60
        '
        'L_MIN
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.L_MIN.DefaultCellStyle = DataGridViewCellStyle4
        Me.L_MIN.HeaderText = "ΕΛΑΧΙΣΤΗ ΡΟΗ"
        Me.L_MIN.MaxInputLength = 3
        Me.L_MIN.Name = "L_MIN"
        Me.L_MIN.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.L_MIN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.L_MIN.Width = 60
        '
        'MAX_L
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.MAX_L.DefaultCellStyle = DataGridViewCellStyle5
        Me.MAX_L.HeaderText = "ΜΕΓΙΣΤΗ ΡΟΗ"
        Me.MAX_L.MaxInputLength = 3
        Me.MAX_L.Name = "MAX_L"
        Me.MAX_L.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MAX_L.Width = 60
        '
        'PulsesPerLitreColumn
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PulsesPerLitreColumn.DefaultCellStyle = DataGridViewCellStyle6
        Me.PulsesPerLitreColumn.HeaderText = "ΠΑΛΜΟΙ / ΛΙΤΡΟ"
        Me.PulsesPerLitreColumn.MaxInputLength = 4
        Me.PulsesPerLitreColumn.Name = "PLS_LIT"
        Me.PulsesPerLitreColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PulsesPerLitreColumn.Width = 60
        '
        'Delay
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Delay.DefaultCellStyle = DataGridViewCellStyle7
        Me.Delay.HeaderText = "ΚΑΘΥΣΤ. ΕΛΕΓΧΟΥ ΡΟΗΣ"
        Me.Delay.Name = "Delay"
        Me.Delay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Delay.Width = 60
        '
        'Humidity
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Humidity.DefaultCellStyle = DataGridViewCellStyle8
        Me.Humidity.HeaderText = "% ΥΓΡΑ ΣΙΑΣ"
        Me.Humidity.Name = "Humidity"
        Me.Humidity.Width = 40
        '
        'Sensor
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Sensor.DefaultCellStyle = DataGridViewCellStyle9
        Me.Sensor.HeaderText = "ΚΟΜΒΟΣ ΑΙΣΘΗ ΤΗΡΑ"
        Me.Sensor.Name = "Sensor"
        Me.Sensor.Width = 50
        '
        'Rain
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Rain.DefaultCellStyle = DataGridViewCellStyle10
        Me.Rain.HeaderText = "ΔΙΑΡΚΕΙΑ ΒΡΟΧΗΣ ΛΕΠΤΑ"
        Me.Rain.Name = "Rain"
        Me.Rain.Width = 54
        '
        'Prog_Shift
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Prog_Shift.DefaultCellStyle = DataGridViewCellStyle11
        Me.Prog_Shift.HeaderText = "ΚΑΘΥΣΤ. ΠΟΤΙΣΜ. ΜΕΡΕΣ"
        Me.Prog_Shift.Name = "Prog_Shift"
        Me.Prog_Shift.Width = 55
        '
        'Descr
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Descr.DefaultCellStyle = DataGridViewCellStyle12
        Me.Descr.HeaderText = "ΠΕΡΓΡΑΦΗ"
        Me.Descr.MaxInputLength = 80
        Me.Descr.Name = "Descr"
        Me.Descr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Descr.Width = 340
        '
        'Save_Exit_Button
        '
        Me.Save_Exit_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Save_Exit_Button.Location = New System.Drawing.Point(703, 597)
        Me.Save_Exit_Button.Name = "Save_Exit_Button"
        Me.Save_Exit_Button.Size = New System.Drawing.Size(106, 38)
        Me.Save_Exit_Button.TabIndex = 1
        Me.Save_Exit_Button.Text = "ΑΠΟΘΗΚΕΥΣΗ ΚΑΙ ΕΞΟΔΟΣ"
        Me.Save_Exit_Button.UseVisualStyleBackColor = True
        '
        'Exit_Button
        '
        Me.Exit_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Exit_Button.Location = New System.Drawing.Point(816, 597)
        Me.Exit_Button.Name = "Exit_Button"
        Me.Exit_Button.Size = New System.Drawing.Size(106, 38)
        Me.Exit_Button.TabIndex = 2
        Me.Exit_Button.Text = "ΕΞΟΔΟΣ ΧΩΡΙΣ ΑΠΟΘΗΚΕΥΣΗ"
        Me.Exit_Button.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 595)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(174, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "H ΡΟΗ δίνεται σε ΛΙΤΡΑ / ΛΕΠΤΟ."
        '
        'Send_descr_Button
        '
        Me.Send_descr_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Send_descr_Button.Location = New System.Drawing.Point(535, 597)
        Me.Send_descr_Button.Name = "Send_descr_Button"
        Me.Send_descr_Button.Size = New System.Drawing.Size(162, 38)
        Me.Send_descr_Button.TabIndex = 1
        Me.Send_descr_Button.Text = "ΑΠΟΣΤΟΛΗ ΠΕΡΙΓΡΑΦΗΣ ΒΑΝΩΝ ΚΑΙ ΕΞΟΔΟΣ"
        Me.Send_descr_Button.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 610)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(296, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Η καθυστέρηση  έλεγχου ροής δίνεται σε  δευτερόλεπτα."
        '
        'Send_values_Button
        '
        Me.Send_values_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Send_values_Button.Location = New System.Drawing.Point(367, 597)
        Me.Send_values_Button.Name = "Send_values_Button"
        Me.Send_values_Button.Size = New System.Drawing.Size(162, 38)
        Me.Send_values_Button.TabIndex = 1
        Me.Send_values_Button.Text = "ΑΠΟΣΤΟΛΗ ΡΥΘΜΙΣΕΩΝ ΒΑΝΩΝ ΚΑΙ ΕΞΟΔΟΣ"
        Me.Send_values_Button.UseVisualStyleBackColor = True
        '
        'formT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(933, 647)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Exit_Button)
        Me.Controls.Add(Me.Send_values_Button)
        Me.Controls.Add(Me.Send_descr_Button)
        Me.Controls.Add(Me.Save_Exit_Button)
        Me.Controls.Add(Me.DGV_Vanes)
        Me.Name = "formT"
        Me.Text = "ΡΥΘΜΙΣΕΙΣ  ΕΓΚΑΤΑΣΤΑΣΗΣ"
        CType(Me.DGV_Vanes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DGV_Vanes As DataGridView
    Friend WithEvents Save_Exit_Button As Button
    Friend WithEvents Exit_Button As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents vane As DataGridViewTextBoxColumn
    Friend WithEvents node As DataGridViewTextBoxColumn
    Friend WithEvents L_MIN As DataGridViewTextBoxColumn
    Friend WithEvents MAX_L As DataGridViewTextBoxColumn
    Friend WithEvents PulsesPerLitreColumn As DataGridViewTextBoxColumn
    Friend WithEvents Delay As DataGridViewTextBoxColumn
    Friend WithEvents Humidity As DataGridViewTextBoxColumn
    Friend WithEvents Sensor As DataGridViewTextBoxColumn
    Friend WithEvents Rain As DataGridViewTextBoxColumn
    Friend WithEvents Prog_Shift As DataGridViewTextBoxColumn
    Friend WithEvents Descr As DataGridViewTextBoxColumn
    Friend WithEvents Send_descr_Button As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Send_values_Button As Button
End Class
