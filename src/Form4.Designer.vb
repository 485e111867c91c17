<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form4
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PROGRAM = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Percent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Every = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Day = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DGVgroups = New System.Windows.Forms.DataGridView()
        Me.GrpNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mazi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vane1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_UVanes = New System.Windows.Forms.DataGridView()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CMS_Delete_Prog_row = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMS_delete_group_row = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Global_percent = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.PROGRAM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVgroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_UVanes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_Delete_Prog_row.SuspendLayout()
        Me.CMS_delete_group_row.SuspendLayout()
        Me.SuspendLayout()
        '
        'PROGRAM
        '
        Me.PROGRAM.AllowUserToResizeColumns = False
        Me.PROGRAM.AllowUserToResizeRows = False
        Me.PROGRAM.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PROGRAM.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.PROGRAM.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PROGRAM.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Percent, Me.Every, Me.Day})
        Me.PROGRAM.Location = New System.Drawing.Point(4, 61)
        Me.PROGRAM.Margin = New System.Windows.Forms.Padding(4)
        Me.PROGRAM.Name = "PROGRAM"
        Me.PROGRAM.RowHeadersVisible = False
        Me.PROGRAM.RowHeadersWidth = 30
        Me.PROGRAM.Size = New System.Drawing.Size(244, 588)
        Me.PROGRAM.TabIndex = 0
        '
        'Column1
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column1.HeaderText = "Ο ΜΑ ΔΑ"
        Me.Column1.MaxInputLength = 2
        Me.Column1.Name = "Column1"
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 40
        '
        'Column2
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column2.HeaderText = "ΩΡΑ"
        Me.Column2.MaxInputLength = 5
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.Width = 60
        '
        'Percent
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Percent.DefaultCellStyle = DataGridViewCellStyle4
        Me.Percent.HeaderText = "% ΔΙΑΡ ΚΕΙΑ"
        Me.Percent.MaxInputLength = 3
        Me.Percent.Name = "Percent"
        Me.Percent.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Percent.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Percent.Width = 48
        '
        'Every
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Every.DefaultCellStyle = DataGridViewCellStyle5
        Me.Every.HeaderText = "ΚΑ ΘΕ"
        Me.Every.MaxInputLength = 2
        Me.Every.Name = "Every"
        Me.Every.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Every.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Every.Width = 36
        '
        'Day
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Day.DefaultCellStyle = DataGridViewCellStyle6
        Me.Day.HeaderText = "ΠΟ ΤΕ"
        Me.Day.MaxInputLength = 2
        Me.Day.Name = "Day"
        Me.Day.Width = 36
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 31)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "ΠΡΟΓΡΑΜΜΑ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label2.Location = New System.Drawing.Point(274, 31)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "ΟΜΑΔΕΣ"
        '
        'DGVgroups
        '
        Me.DGVgroups.AllowUserToResizeColumns = False
        Me.DGVgroups.AllowUserToResizeRows = False
        Me.DGVgroups.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVgroups.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DGVgroups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVgroups.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GrpNo, Me.mazi, Me.Column3, Me.Vane1})
        Me.DGVgroups.Location = New System.Drawing.Point(257, 61)
        Me.DGVgroups.Margin = New System.Windows.Forms.Padding(4)
        Me.DGVgroups.MultiSelect = False
        Me.DGVgroups.Name = "DGVgroups"
        Me.DGVgroups.RowHeadersVisible = False
        Me.DGVgroups.Size = New System.Drawing.Size(810, 588)
        Me.DGVgroups.TabIndex = 5
        '
        'GrpNo
        '
        Me.GrpNo.HeaderText = "Ο MA ΔΑ"
        Me.GrpNo.Name = "GrpNo"
        Me.GrpNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GrpNo.Width = 40
        '
        'mazi
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.mazi.DefaultCellStyle = DataGridViewCellStyle8
        Me.mazi.HeaderText = "MA ZI"
        Me.mazi.Name = "mazi"
        Me.mazi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.mazi.Width = 35
        '
        'Column3
        '
        Me.Column3.HeaderText = "ΔΙΑΡ ΚΕΙΑ %"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 5
        '
        'Vane1
        '
        Me.Vane1.HeaderText = "ΒΑΝΑ=ΔΙΑΡΚΕΙΑ     ΒΑΝΑ=ΔΙΑΡΚΕΙΑ     ΒΑΝΑ=ΔΙΑΡΚΕΙΑ"
        Me.Vane1.Name = "Vane1"
        Me.Vane1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Vane1.Width = 700
        '
        'DGV_UVanes
        '
        Me.DGV_UVanes.AllowUserToDeleteRows = False
        Me.DGV_UVanes.AllowUserToResizeColumns = False
        Me.DGV_UVanes.AllowUserToResizeRows = False
        Me.DGV_UVanes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_UVanes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column6, Me.Column9})
        Me.DGV_UVanes.Location = New System.Drawing.Point(1072, 61)
        Me.DGV_UVanes.Margin = New System.Windows.Forms.Padding(4)
        Me.DGV_UVanes.Name = "DGV_UVanes"
        Me.DGV_UVanes.RowHeadersVisible = False
        Me.DGV_UVanes.RowHeadersWidth = 20
        Me.DGV_UVanes.Size = New System.Drawing.Size(286, 588)
        Me.DGV_UVanes.TabIndex = 6
        '
        'Column6
        '
        Me.Column6.Frozen = True
        Me.Column6.HeaderText = "ΝΟ"
        Me.Column6.MaxInputLength = 3
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 35
        '
        'Column9
        '
        Me.Column9.HeaderText = "ΠΕΡΙΓΡΑΦΗ"
        Me.Column9.MaxInputLength = 80
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 220
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label3.Location = New System.Drawing.Point(1088, 31)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 17)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "ΠΕΡΙΓΡΑΦΗ"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1258, 18)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(82, 36)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "ΕΞΟΔΟΣ"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CMS_Delete_Prog_row
        '
        Me.CMS_Delete_Prog_row.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem})
        Me.CMS_Delete_Prog_row.Name = "CMS_Delete_Prog_row"
        Me.CMS_Delete_Prog_row.Size = New System.Drawing.Size(194, 26)
        '
        'ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem
        '
        Me.ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem.Name = "ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem"
        Me.ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem.Text = "ΔΙΑΓΡΑΦΗ ΓΡΑΜΜΗΣ"
        '
        'CMS_delete_group_row
        '
        Me.CMS_delete_group_row.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem1})
        Me.CMS_delete_group_row.Name = "CMC_delete_group_row"
        Me.CMS_delete_group_row.Size = New System.Drawing.Size(194, 26)
        '
        'ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem1
        '
        Me.ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem1.Name = "ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem1"
        Me.ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem1.Size = New System.Drawing.Size(193, 22)
        Me.ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem1.Text = "ΔΙΑΓΡΑΦΗ ΓΡΑΜΜΗΣ"
        '
        'Global_percent
        '
        Me.Global_percent.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Global_percent.Location = New System.Drawing.Point(104, 674)
        Me.Global_percent.Name = "Global_percent"
        Me.Global_percent.Size = New System.Drawing.Size(52, 27)
        Me.Global_percent.TabIndex = 9
        Me.Global_percent.Text = "100"
        Me.Global_percent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(162, 677)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(145, 19)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Γενικό % διάρκειας"
        '
        'Form4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1367, 791)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Global_percent)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DGV_UVanes)
        Me.Controls.Add(Me.DGVgroups)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PROGRAM)
        Me.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Form4"
        Me.Text = "ΠΡΟΓΡΑΜΑΤΙΣΜΟΣ"
        CType(Me.PROGRAM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVgroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_UVanes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_Delete_Prog_row.ResumeLayout(False)
        Me.CMS_delete_group_row.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PROGRAM As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents DGVgroups As DataGridView
    Friend WithEvents DGV_UVanes As DataGridView
    Friend WithEvents Label3 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents CMS_Delete_Prog_row As ContextMenuStrip
    Friend WithEvents ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CMS_delete_group_row As ContextMenuStrip
    Friend WithEvents ΔΙΑΓΡΑΦΗΓΡΑΜΜΗΣToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents GrpNo As DataGridViewTextBoxColumn
    Friend WithEvents mazi As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Vane1 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Percent As DataGridViewTextBoxColumn
    Friend WithEvents Every As DataGridViewTextBoxColumn
    Friend WithEvents Day As DataGridViewTextBoxColumn
    Friend WithEvents Global_percent As TextBox
    Friend WithEvents Label4 As Label
End Class
