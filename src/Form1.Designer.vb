Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: Το ακόλουθο procedure απαιτείται από το Windows Form Designer
    'Μπορεί να τροποποιηθεί χρησιμοποιώντας το Windows Form Designer.  
    'Μη τροποποιήσετε με τον επεξεργαστή κώδικα.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ΑΡΧΕΙΟToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΣΩΣΙΜΟToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΦΟΡΤΩΜΑToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Load_month_log = New System.Windows.Forms.ToolStripMenuItem()
        Me.Load_other_log = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΕΞΟΔΟΣToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FILEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.List_per_Hour = New System.Windows.Forms.ToolStripMenuItem()
        Me.List_per_Vane = New System.Windows.Forms.ToolStripMenuItem()
        Me.List_per_Node = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Send_programm_MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΡΥΘΜΙΣΕΙΣToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΡΥΘΜΙΣΕΙΣΕΓΚΑΤΑΣΤΑΣΗΣToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Set_Nodes_Vanes_MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Set_Com_Port = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LoadImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Image_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Position_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.INI_FILES = New System.Windows.Forms.ToolStripMenuItem()
        Me.SAVE_INI = New System.Windows.Forms.ToolStripMenuItem()
        Me.LOAD_INI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Net_test_MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WiFiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HEXTERMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Show_nodes = New System.Windows.Forms.CheckBox()
        Me.Show_net = New System.Windows.Forms.CheckBox()
        Me.Show_vanes = New System.Windows.Forms.CheckBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = GlobalVariables.SerialPort1
        Me.ColorPanel = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Send_progarm_panel = New System.Windows.Forms.Panel()
        Me.Send_panel_title = New System.Windows.Forms.TextBox()
        Me.Send_exit_Button = New System.Windows.Forms.Button()
        Me.Settings_panel = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Email_parameters_send_Button = New System.Windows.Forms.Button()
        Me.Parameter_send_Button = New System.Windows.Forms.Button()
        Me.Turn_off_vane_on_overflow_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Settings_panel_exit = New System.Windows.Forms.Button()
        Me.List_next_Vane = New System.Windows.Forms.CheckBox()
        Me.Password_Panel = New System.Windows.Forms.Panel()
        Me.Password_button = New System.Windows.Forms.Button()
        Me.Password_Label = New System.Windows.Forms.Label()
        Me.Password_TextBox = New System.Windows.Forms.TextBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.Start_Check_net = New System.Windows.Forms.Button()
        Me.Net_Panel = New System.Windows.Forms.Panel()
        Me.Wifi8_button = New System.Windows.Forms.Button()
        Me.Wifi6_button = New System.Windows.Forms.Button()
        Me.Wifi4_button = New System.Windows.Forms.Button()
        Me.Wifi2_button = New System.Windows.Forms.Button()
        Me.Wifi0_button = New System.Windows.Forms.Button()
        Me.NetExitButton = New System.Windows.Forms.Button()
        Me.Test_Mode_CheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Main_nb = New System.Windows.Forms.Button()
        Me.Clear_net = New System.Windows.Forms.Button()
        Me.Stop_Check_net = New System.Windows.Forms.Button()
        Me.Set_Hum_Sensor = New System.Windows.Forms.CheckBox()
        Me.Normal_Panel = New System.Windows.Forms.Panel()
        Me.Show_next = New System.Windows.Forms.CheckBox()
        Me.Show_info = New System.Windows.Forms.CheckBox()
        Me.Stored_Records_textbox = New System.Windows.Forms.TextBox()
        Me.Show_Lines = New System.Windows.Forms.CheckBox()
        Me.Show_humidity = New System.Windows.Forms.CheckBox()
        Me.Vane_ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VANEONToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Programm_RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Title_RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.Process1 = New System.Diagnostics.Process()
        Me.Vane_control_Panel = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.VCP_Vave_on_time = New System.Windows.Forms.TextBox()
        Me.VCP_Vave_on = New System.Windows.Forms.Button()
        Me.VCP_Vave_List = New System.Windows.Forms.Button()
        Me.VCP_Vave_off = New System.Windows.Forms.Button()
        Me.What_Button = New System.Windows.Forms.Button()
        Me.Hum_Set_Panel = New System.Windows.Forms.Panel()
        Me.Hum_value = New System.Windows.Forms.TextBox()
        Me.HumidityHighButton = New System.Windows.Forms.Button()
        Me.Do_measr = New System.Windows.Forms.Button()
        Me.Hum_exit = New System.Windows.Forms.Button()
        Me.HumidityLowButton = New System.Windows.Forms.Button()
        Me.Position_panel = New System.Windows.Forms.Panel()
        Me.Size_Adj_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Position_Exit_Button = New System.Windows.Forms.Button()
        Me.Loc_adj_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.ColorPanel.SuspendLayout()
        Me.Send_progarm_panel.SuspendLayout()
        Me.Settings_panel.SuspendLayout()
        Me.Password_Panel.SuspendLayout()
        Me.Net_Panel.SuspendLayout()
        Me.Normal_Panel.SuspendLayout()
        Me.Vane_ContextMenuStrip.SuspendLayout()
        Me.Vane_control_Panel.SuspendLayout()
        Me.Hum_Set_Panel.SuspendLayout()
        Me.Position_panel.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(339, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1136, 595)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ΑΡΧΕΙΟToolStripMenuItem, Me.FILEToolStripMenuItem, Me.ΡΥΘΜΙΣΕΙΣToolStripMenuItem, Me.SetupToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1284, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ΑΡΧΕΙΟToolStripMenuItem
        '
        Me.ΑΡΧΕΙΟToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ΣΩΣΙΜΟToolStripMenuItem, Me.ΦΟΡΤΩΜΑToolStripMenuItem, Me.Load_month_log, Me.Load_other_log, Me.ΕΞΟΔΟΣToolStripMenuItem})
        Me.ΑΡΧΕΙΟToolStripMenuItem.Name = "ΑΡΧΕΙΟToolStripMenuItem"
        Me.ΑΡΧΕΙΟToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.ΑΡΧΕΙΟToolStripMenuItem.Text = "ΑΡΧΕΙΟ"
        '
        'ΣΩΣΙΜΟToolStripMenuItem
        '
        Me.ΣΩΣΙΜΟToolStripMenuItem.Name = "ΣΩΣΙΜΟToolStripMenuItem"
        Me.ΣΩΣΙΜΟToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.ΣΩΣΙΜΟToolStripMenuItem.Text = "ΣΩΣΙΜΟ ΠΡΟΓΡΑΜΜΑΤΟΣ"
        '
        'ΦΟΡΤΩΜΑToolStripMenuItem
        '
        Me.ΦΟΡΤΩΜΑToolStripMenuItem.Name = "ΦΟΡΤΩΜΑToolStripMenuItem"
        Me.ΦΟΡΤΩΜΑToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.ΦΟΡΤΩΜΑToolStripMenuItem.Text = "ΑΝΟΙΓΜΑ ΠΡΟΓΡΑΜΜΑΤΟΣ"
        '
        'Load_month_log
        '
        Me.Load_month_log.Name = "Load_month_log"
        Me.Load_month_log.Size = New System.Drawing.Size(229, 22)
        Me.Load_month_log.Text = "ΗΜΕΡΟΛΟΓΙΟ ΜΗΝΑ"
        '
        'Load_other_log
        '
        Me.Load_other_log.Name = "Load_other_log"
        Me.Load_other_log.Size = New System.Drawing.Size(229, 22)
        Me.Load_other_log.Text = "ΑΛΛΑ ΗΜΕΡΟΛΟΓΙΑ"
        '
        'ΕΞΟΔΟΣToolStripMenuItem
        '
        Me.ΕΞΟΔΟΣToolStripMenuItem.Name = "ΕΞΟΔΟΣToolStripMenuItem"
        Me.ΕΞΟΔΟΣToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.ΕΞΟΔΟΣToolStripMenuItem.Text = "ΕΞΟΔΟΣ"
        '
        'FILEToolStripMenuItem
        '
        Me.FILEToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem, Me.ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem, Me.ToolStripSeparator3, Me.Send_programm_MenuItem, Me.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem})
        Me.FILEToolStripMenuItem.Name = "FILEToolStripMenuItem"
        Me.FILEToolStripMenuItem.Size = New System.Drawing.Size(137, 20)
        Me.FILEToolStripMenuItem.Text = "ΠΡΟΓΡΑΜΜΑΤΙΣΜΟΣ"
        '
        'ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem
        '
        Me.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem.Name = "ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem"
        Me.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem.Text = "ΣΥΝΤΑΞΗ ΠΡΟΓΡΑΜΜΑΤΟΣ"
        '
        'ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem
        '
        Me.ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.List_per_Hour, Me.List_per_Vane, Me.List_per_Node})
        Me.ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem.Name = "ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem"
        Me.ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem.Text = "ΕΜΦΑΝΙΣΗ ΕΚΤΕΛΕΣΙΜΟΥ"
        '
        'List_per_Hour
        '
        Me.List_per_Hour.Name = "List_per_Hour"
        Me.List_per_Hour.Size = New System.Drawing.Size(145, 22)
        Me.List_per_Hour.Text = "ΑΝΑ ΩΡΑ"
        '
        'List_per_Vane
        '
        Me.List_per_Vane.Name = "List_per_Vane"
        Me.List_per_Vane.Size = New System.Drawing.Size(145, 22)
        Me.List_per_Vane.Text = "ΑΝΑ ΒΑΝΑ"
        '
        'List_per_Node
        '
        Me.List_per_Node.Name = "List_per_Node"
        Me.List_per_Node.Size = New System.Drawing.Size(145, 22)
        Me.List_per_Node.Text = "ΑΝΑ ΚΟΜΒΟ"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(224, 6)
        '
        'Send_programm_MenuItem
        '
        Me.Send_programm_MenuItem.Name = "Send_programm_MenuItem"
        Me.Send_programm_MenuItem.Size = New System.Drawing.Size(227, 22)
        Me.Send_programm_MenuItem.Text = "ΑΠΟΣΤΟΛΗ ΕΚΤΕΛΕΣΙΜΟΥ"
        '
        'ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem
        '
        Me.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem.Name = "ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem"
        Me.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem.Text = "ΕΠΑΝΑ ΑΠΟΣΤΟΛΗ"
        '
        'ΡΥΘΜΙΣΕΙΣToolStripMenuItem
        '
        Me.ΡΥΘΜΙΣΕΙΣToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ΡΥΘΜΙΣΕΙΣΕΓΚΑΤΑΣΤΑΣΗΣToolStripMenuItem})
        Me.ΡΥΘΜΙΣΕΙΣToolStripMenuItem.Name = "ΡΥΘΜΙΣΕΙΣToolStripMenuItem"
        Me.ΡΥΘΜΙΣΕΙΣToolStripMenuItem.Size = New System.Drawing.Size(77, 20)
        Me.ΡΥΘΜΙΣΕΙΣToolStripMenuItem.Text = "ΡΥΘΜΙΣΕΙΣ"
        '
        'ΡΥΘΜΙΣΕΙΣΕΓΚΑΤΑΣΤΑΣΗΣToolStripMenuItem
        '
        Me.ΡΥΘΜΙΣΕΙΣΕΓΚΑΤΑΣΤΑΣΗΣToolStripMenuItem.Name = "ΡΥΘΜΙΣΕΙΣΕΓΚΑΤΑΣΤΑΣΗΣToolStripMenuItem"
        Me.ΡΥΘΜΙΣΕΙΣΕΓΚΑΤΑΣΤΑΣΗΣToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ΡΥΘΜΙΣΕΙΣΕΓΚΑΤΑΣΤΑΣΗΣToolStripMenuItem.Text = "ΡΥΘΜΙΣΕΙΣ ΕΓΚΑΤΑΣΤΑΣΗΣ"
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Set_Nodes_Vanes_MenuItem, Me.ToolStripSeparator1, Me.Set_Com_Port, Me.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem, Me.ToolStripSeparator2, Me.LoadImageToolStripMenuItem, Me.INI_FILES, Me.ToolStripSeparator4, Me.Net_test_MenuItem, Me.WiFiToolStripMenuItem, Me.HEXTERMToolStripMenuItem})
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        Me.SetupToolStripMenuItem.Size = New System.Drawing.Size(97, 20)
        Me.SetupToolStripMenuItem.Text = "ΕΓΚΑΤΑΣΤΑΣΗ"
        '
        'Set_Nodes_Vanes_MenuItem
        '
        Me.Set_Nodes_Vanes_MenuItem.Name = "Set_Nodes_Vanes_MenuItem"
        Me.Set_Nodes_Vanes_MenuItem.Size = New System.Drawing.Size(204, 22)
        Me.Set_Nodes_Vanes_MenuItem.Text = "ΒΑΝΕΣ/ΚΟΜΒΟΙ"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(201, 6)
        '
        'Set_Com_Port
        '
        Me.Set_Com_Port.Name = "Set_Com_Port"
        Me.Set_Com_Port.Size = New System.Drawing.Size(204, 22)
        Me.Set_Com_Port.Text = "ΘΥΡΑ ΕΠΙΚΟΙΝΩΝΙΑΣ"
        '
        'ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem
        '
        Me.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem.Name = "ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem"
        Me.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem.Text = "ΚΩΔΙΚΟΣ ΤΕΧΝΙΚΟΥ"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(201, 6)
        '
        'LoadImageToolStripMenuItem
        '
        Me.LoadImageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Image_ToolStripMenuItem, Me.Position_ToolStripMenuItem})
        Me.LoadImageToolStripMenuItem.Name = "LoadImageToolStripMenuItem"
        Me.LoadImageToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.LoadImageToolStripMenuItem.Text = "ΠΛΑΝΟ ΕΓΚΑΤΑΣΤΑΣΗΣ"
        '
        'Image_ToolStripMenuItem
        '
        Me.Image_ToolStripMenuItem.Name = "Image_ToolStripMenuItem"
        Me.Image_ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.Image_ToolStripMenuItem.Text = "ΦΩΡΤΟΣΕ ΕΙΚΟΝΑ ΠΛΑΝΟΥ"
        '
        'Position_ToolStripMenuItem
        '
        Me.Position_ToolStripMenuItem.Name = "Position_ToolStripMenuItem"
        Me.Position_ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.Position_ToolStripMenuItem.Text = "ΔΙΑΣΤΑΣΕΙΣ, ΘΕΣΗ ΒΑΝΩΝ"
        '
        'INI_FILES
        '
        Me.INI_FILES.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SAVE_INI, Me.LOAD_INI})
        Me.INI_FILES.Name = "INI_FILES"
        Me.INI_FILES.Size = New System.Drawing.Size(204, 22)
        Me.INI_FILES.Text = "BACKUP ΡΥΘΜΙΣΕΩΝ"
        '
        'SAVE_INI
        '
        Me.SAVE_INI.Name = "SAVE_INI"
        Me.SAVE_INI.Size = New System.Drawing.Size(105, 22)
        Me.SAVE_INI.Text = "SAVE"
        '
        'LOAD_INI
        '
        Me.LOAD_INI.Name = "LOAD_INI"
        Me.LOAD_INI.Size = New System.Drawing.Size(105, 22)
        Me.LOAD_INI.Text = "LOAD"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(201, 6)
        '
        'Net_test_MenuItem
        '
        Me.Net_test_MenuItem.Name = "Net_test_MenuItem"
        Me.Net_test_MenuItem.Size = New System.Drawing.Size(204, 22)
        Me.Net_test_MenuItem.Text = "TEST MODE"
        '
        'WiFiToolStripMenuItem
        '
        Me.WiFiToolStripMenuItem.Name = "WiFiToolStripMenuItem"
        Me.WiFiToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.WiFiToolStripMenuItem.Text = "ΡΥΘΜΙΣΗ ΚΑΙ ΕΛΕΓΧΟΣ WIFI"
        '
        'HEXTERMToolStripMenuItem
        '
        Me.HEXTERMToolStripMenuItem.Name = "HEXTERMToolStripMenuItem"
        Me.HEXTERMToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.HEXTERMToolStripMenuItem.Text = "HEXTERM"
        '
        'Show_nodes
        '
        Me.Show_nodes.AutoSize = True
        Me.Show_nodes.Checked = True
        Me.Show_nodes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Show_nodes.Location = New System.Drawing.Point(5, 1)
        Me.Show_nodes.Name = "Show_nodes"
        Me.Show_nodes.Size = New System.Drawing.Size(62, 17)
        Me.Show_nodes.TabIndex = 3
        Me.Show_nodes.Text = "ΚΟΜΒΟΙ"
        Me.Show_nodes.UseVisualStyleBackColor = True
        '
        'Show_net
        '
        Me.Show_net.AutoSize = True
        Me.Show_net.Location = New System.Drawing.Point(5, 75)
        Me.Show_net.Name = "Show_net"
        Me.Show_net.Size = New System.Drawing.Size(48, 17)
        Me.Show_net.TabIndex = 3
        Me.Show_net.Text = "NET"
        Me.Show_net.UseVisualStyleBackColor = True
        '
        'Show_vanes
        '
        Me.Show_vanes.AutoSize = True
        Me.Show_vanes.Checked = True
        Me.Show_vanes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Show_vanes.Location = New System.Drawing.Point(5, 16)
        Me.Show_vanes.Name = "Show_vanes"
        Me.Show_vanes.Size = New System.Drawing.Size(59, 17)
        Me.Show_vanes.TabIndex = 3
        Me.Show_vanes.Text = "ΒΑΝΕΣ"
        Me.Show_vanes.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 19200
        Me.SerialPort1.RtsEnable = True
        '
        'ColorPanel
        '
        Me.ColorPanel.BackColor = System.Drawing.Color.Transparent
        Me.ColorPanel.Controls.Add(Me.Panel8)
        Me.ColorPanel.Controls.Add(Me.Panel1)
        Me.ColorPanel.Controls.Add(Me.Panel7)
        Me.ColorPanel.Controls.Add(Me.Panel6)
        Me.ColorPanel.Controls.Add(Me.Panel5)
        Me.ColorPanel.Controls.Add(Me.Panel4)
        Me.ColorPanel.Controls.Add(Me.Panel3)
        Me.ColorPanel.Controls.Add(Me.Panel9)
        Me.ColorPanel.Controls.Add(Me.Panel2)
        Me.ColorPanel.Location = New System.Drawing.Point(431, 3)
        Me.ColorPanel.Name = "ColorPanel"
        Me.ColorPanel.Size = New System.Drawing.Size(187, 26)
        Me.ColorPanel.TabIndex = 9
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Black
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Location = New System.Drawing.Point(3, 19)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(20, 4)
        Me.Panel8.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(43, 15)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(20, 8)
        Me.Panel1.TabIndex = 0
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Maroon
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Location = New System.Drawing.Point(23, 17)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(20, 6)
        Me.Panel7.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.MediumOrchid
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Location = New System.Drawing.Point(63, 13)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(20, 10)
        Me.Panel6.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Red
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Location = New System.Drawing.Point(83, 11)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(20, 12)
        Me.Panel5.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Orange
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(103, 9)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(20, 14)
        Me.Panel4.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Yellow
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(123, 7)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(20, 16)
        Me.Panel3.TabIndex = 0
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.LawnGreen
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Location = New System.Drawing.Point(143, 5)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(20, 18)
        Me.Panel9.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Cyan
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(163, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(20, 20)
        Me.Panel2.TabIndex = 0
        '
        'Send_progarm_panel
        '
        Me.Send_progarm_panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Send_progarm_panel.Controls.Add(Me.Send_panel_title)
        Me.Send_progarm_panel.Controls.Add(Me.Send_exit_Button)
        Me.Send_progarm_panel.Location = New System.Drawing.Point(331, 35)
        Me.Send_progarm_panel.Name = "Send_progarm_panel"
        Me.Send_progarm_panel.Size = New System.Drawing.Size(245, 107)
        Me.Send_progarm_panel.TabIndex = 4
        '
        'Send_panel_title
        '
        Me.Send_panel_title.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Send_panel_title.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Send_panel_title.Location = New System.Drawing.Point(21, 25)
        Me.Send_panel_title.Name = "Send_panel_title"
        Me.Send_panel_title.ReadOnly = True
        Me.Send_panel_title.Size = New System.Drawing.Size(207, 13)
        Me.Send_panel_title.TabIndex = 1
        Me.Send_panel_title.Text = "ΑΠΟΣΤΟΛΗ ΠΡΟΓΡΑΜΜΑΤΟΣ"
        Me.Send_panel_title.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Send_exit_Button
        '
        Me.Send_exit_Button.Enabled = False
        Me.Send_exit_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Send_exit_Button.Location = New System.Drawing.Point(167, 56)
        Me.Send_exit_Button.Name = "Send_exit_Button"
        Me.Send_exit_Button.Size = New System.Drawing.Size(71, 33)
        Me.Send_exit_Button.TabIndex = 0
        Me.Send_exit_Button.Text = "EXIT"
        Me.Send_exit_Button.UseVisualStyleBackColor = True
        '
        'Settings_panel
        '
        Me.Settings_panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Settings_panel.Controls.Add(Me.Label2)
        Me.Settings_panel.Controls.Add(Me.Label1)
        Me.Settings_panel.Controls.Add(Me.Email_parameters_send_Button)
        Me.Settings_panel.Controls.Add(Me.Parameter_send_Button)
        Me.Settings_panel.Controls.Add(Me.Turn_off_vane_on_overflow_CheckBox)
        Me.Settings_panel.Controls.Add(Me.Settings_panel_exit)
        Me.Settings_panel.Location = New System.Drawing.Point(354, 156)
        Me.Settings_panel.Name = "Settings_panel"
        Me.Settings_panel.Size = New System.Drawing.Size(771, 484)
        Me.Settings_panel.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label2.Location = New System.Drawing.Point(380, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "ΡΥΘΜΙΣΕΙΣ EMAIL"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "ΡΥΘΜΙΣΕΙΣ ΛΕΙΤΟΥΡΓΙΑΣ"
        '
        'Email_parameters_send_Button
        '
        Me.Email_parameters_send_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Email_parameters_send_Button.Location = New System.Drawing.Point(497, 8)
        Me.Email_parameters_send_Button.Name = "Email_parameters_send_Button"
        Me.Email_parameters_send_Button.Size = New System.Drawing.Size(102, 28)
        Me.Email_parameters_send_Button.TabIndex = 7
        Me.Email_parameters_send_Button.Text = "ΑΠΟΣΤΟΛΗ "
        Me.Email_parameters_send_Button.UseVisualStyleBackColor = True
        '
        'Parameter_send_Button
        '
        Me.Parameter_send_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Parameter_send_Button.Location = New System.Drawing.Point(181, 7)
        Me.Parameter_send_Button.Name = "Parameter_send_Button"
        Me.Parameter_send_Button.Size = New System.Drawing.Size(156, 28)
        Me.Parameter_send_Button.TabIndex = 7
        Me.Parameter_send_Button.Text = "ΑΠΟΣΤΟΛΗ ΚΑΙ ΕΞΟΔΟΣ"
        Me.Parameter_send_Button.UseVisualStyleBackColor = True
        '
        'Turn_off_vane_on_overflow_CheckBox
        '
        Me.Turn_off_vane_on_overflow_CheckBox.AutoSize = True
        Me.Turn_off_vane_on_overflow_CheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Turn_off_vane_on_overflow_CheckBox.Location = New System.Drawing.Point(23, 49)
        Me.Turn_off_vane_on_overflow_CheckBox.Name = "Turn_off_vane_on_overflow_CheckBox"
        Me.Turn_off_vane_on_overflow_CheckBox.Size = New System.Drawing.Size(161, 21)
        Me.Turn_off_vane_on_overflow_CheckBox.TabIndex = 6
        Me.Turn_off_vane_on_overflow_CheckBox.Text = "Turn off vane on max"
        Me.Turn_off_vane_on_overflow_CheckBox.UseVisualStyleBackColor = True
        '
        'Settings_panel_exit
        '
        Me.Settings_panel_exit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Settings_panel_exit.Location = New System.Drawing.Point(689, 453)
        Me.Settings_panel_exit.Name = "Settings_panel_exit"
        Me.Settings_panel_exit.Size = New System.Drawing.Size(75, 24)
        Me.Settings_panel_exit.TabIndex = 3
        Me.Settings_panel_exit.Text = "ΕΞΟΔΟΣ"
        Me.Settings_panel_exit.UseVisualStyleBackColor = True
        '
        'List_next_Vane
        '
        Me.List_next_Vane.AutoSize = True
        Me.List_next_Vane.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.List_next_Vane.Location = New System.Drawing.Point(201, 22)
        Me.List_next_Vane.Name = "List_next_Vane"
        Me.List_next_Vane.Size = New System.Drawing.Size(92, 17)
        Me.List_next_Vane.TabIndex = 6
        Me.List_next_Vane.Text = "List next vane"
        Me.List_next_Vane.UseVisualStyleBackColor = True
        '
        'Password_Panel
        '
        Me.Password_Panel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Password_Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Password_Panel.Controls.Add(Me.Password_button)
        Me.Password_Panel.Controls.Add(Me.Password_Label)
        Me.Password_Panel.Controls.Add(Me.Password_TextBox)
        Me.Password_Panel.Location = New System.Drawing.Point(10, 33)
        Me.Password_Panel.Name = "Password_Panel"
        Me.Password_Panel.Size = New System.Drawing.Size(164, 95)
        Me.Password_Panel.TabIndex = 14
        '
        'Password_button
        '
        Me.Password_button.Location = New System.Drawing.Point(109, 44)
        Me.Password_button.Name = "Password_button"
        Me.Password_button.Size = New System.Drawing.Size(32, 32)
        Me.Password_button.TabIndex = 15
        Me.Password_button.Text = "OK"
        Me.Password_button.UseVisualStyleBackColor = True
        '
        'Password_Label
        '
        Me.Password_Label.AutoSize = True
        Me.Password_Label.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Password_Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Password_Label.Location = New System.Drawing.Point(8, 12)
        Me.Password_Label.Name = "Password_Label"
        Me.Password_Label.Size = New System.Drawing.Size(88, 17)
        Me.Password_Label.TabIndex = 14
        Me.Password_Label.Text = "PASSWORD"
        '
        'Password_TextBox
        '
        Me.Password_TextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Password_TextBox.Location = New System.Drawing.Point(11, 48)
        Me.Password_TextBox.Name = "Password_TextBox"
        Me.Password_TextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Password_TextBox.Size = New System.Drawing.Size(75, 23)
        Me.Password_TextBox.TabIndex = 13
        '
        'RichTextBox2
        '
        Me.RichTextBox2.BackColor = System.Drawing.SystemColors.Window
        Me.RichTextBox2.Font = New System.Drawing.Font("Lucida Sans Typewriter", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox2.Location = New System.Drawing.Point(2, 169)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.ReadOnly = True
        Me.RichTextBox2.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox2.Size = New System.Drawing.Size(320, 485)
        Me.RichTextBox2.TabIndex = 8
        Me.RichTextBox2.Text = ""
        '
        'Start_Check_net
        '
        Me.Start_Check_net.Location = New System.Drawing.Point(11, 25)
        Me.Start_Check_net.Name = "Start_Check_net"
        Me.Start_Check_net.Size = New System.Drawing.Size(60, 20)
        Me.Start_Check_net.TabIndex = 0
        Me.Start_Check_net.Text = "START"
        Me.Start_Check_net.UseVisualStyleBackColor = True
        '
        'Net_Panel
        '
        Me.Net_Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Net_Panel.Controls.Add(Me.Wifi8_button)
        Me.Net_Panel.Controls.Add(Me.Wifi6_button)
        Me.Net_Panel.Controls.Add(Me.Wifi4_button)
        Me.Net_Panel.Controls.Add(Me.Wifi2_button)
        Me.Net_Panel.Controls.Add(Me.Wifi0_button)
        Me.Net_Panel.Controls.Add(Me.List_next_Vane)
        Me.Net_Panel.Controls.Add(Me.NetExitButton)
        Me.Net_Panel.Controls.Add(Me.Test_Mode_CheckBox)
        Me.Net_Panel.Location = New System.Drawing.Point(7, 538)
        Me.Net_Panel.Name = "Net_Panel"
        Me.Net_Panel.Size = New System.Drawing.Size(298, 115)
        Me.Net_Panel.TabIndex = 10
        '
        'Wifi8_button
        '
        Me.Wifi8_button.FlatAppearance.BorderSize = 0
        Me.Wifi8_button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Wifi8_button.Location = New System.Drawing.Point(3, 79)
        Me.Wifi8_button.Name = "Wifi8_button"
        Me.Wifi8_button.Size = New System.Drawing.Size(96, 20)
        Me.Wifi8_button.TabIndex = 8
        Me.Wifi8_button.Text = "RESET WiFi"
        Me.Wifi8_button.UseVisualStyleBackColor = True
        '
        'Wifi6_button
        '
        Me.Wifi6_button.FlatAppearance.BorderSize = 0
        Me.Wifi6_button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Wifi6_button.Location = New System.Drawing.Point(3, 60)
        Me.Wifi6_button.Name = "Wifi6_button"
        Me.Wifi6_button.Size = New System.Drawing.Size(96, 20)
        Me.Wifi6_button.TabIndex = 8
        Me.Wifi6_button.Text = "EMAIL TEST"
        Me.Wifi6_button.UseVisualStyleBackColor = True
        '
        'Wifi4_button
        '
        Me.Wifi4_button.FlatAppearance.BorderSize = 0
        Me.Wifi4_button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Wifi4_button.Location = New System.Drawing.Point(3, 41)
        Me.Wifi4_button.Name = "Wifi4_button"
        Me.Wifi4_button.Size = New System.Drawing.Size(96, 20)
        Me.Wifi4_button.TabIndex = 8
        Me.Wifi4_button.Text = "WiFi  STATUS"
        Me.Wifi4_button.UseVisualStyleBackColor = True
        '
        'Wifi2_button
        '
        Me.Wifi2_button.FlatAppearance.BorderSize = 0
        Me.Wifi2_button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Wifi2_button.Location = New System.Drawing.Point(3, 22)
        Me.Wifi2_button.Name = "Wifi2_button"
        Me.Wifi2_button.Size = New System.Drawing.Size(96, 20)
        Me.Wifi2_button.TabIndex = 8
        Me.Wifi2_button.Text = "WiFi  CONNECT"
        Me.Wifi2_button.UseVisualStyleBackColor = True
        '
        'Wifi0_button
        '
        Me.Wifi0_button.FlatAppearance.BorderSize = 0
        Me.Wifi0_button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Wifi0_button.Location = New System.Drawing.Point(3, 3)
        Me.Wifi0_button.Name = "Wifi0_button"
        Me.Wifi0_button.Size = New System.Drawing.Size(96, 20)
        Me.Wifi0_button.TabIndex = 8
        Me.Wifi0_button.Text = "WiFi  LIST"
        Me.Wifi0_button.UseVisualStyleBackColor = True
        '
        'NetExitButton
        '
        Me.NetExitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.NetExitButton.Location = New System.Drawing.Point(242, 88)
        Me.NetExitButton.Name = "NetExitButton"
        Me.NetExitButton.Size = New System.Drawing.Size(53, 24)
        Me.NetExitButton.TabIndex = 3
        Me.NetExitButton.Text = "EXIT"
        Me.NetExitButton.UseVisualStyleBackColor = True
        '
        'Test_Mode_CheckBox
        '
        Me.Test_Mode_CheckBox.AutoSize = True
        Me.Test_Mode_CheckBox.Location = New System.Drawing.Point(201, 4)
        Me.Test_Mode_CheckBox.Name = "Test_Mode_CheckBox"
        Me.Test_Mode_CheckBox.Size = New System.Drawing.Size(77, 17)
        Me.Test_Mode_CheckBox.TabIndex = 6
        Me.Test_Mode_CheckBox.Text = "Test Mode"
        Me.Test_Mode_CheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(5, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(89, 107)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CHECK NET"
        '
        'Main_nb
        '
        Me.Main_nb.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Main_nb.Location = New System.Drawing.Point(12, 95)
        Me.Main_nb.Name = "Main_nb"
        Me.Main_nb.Size = New System.Drawing.Size(59, 19)
        Me.Main_nb.TabIndex = 8
        Me.Main_nb.Text = "MAIN"
        Me.Main_nb.UseVisualStyleBackColor = True
        '
        'Clear_net
        '
        Me.Clear_net.Location = New System.Drawing.Point(12, 70)
        Me.Clear_net.Name = "Clear_net"
        Me.Clear_net.Size = New System.Drawing.Size(59, 19)
        Me.Clear_net.TabIndex = 1
        Me.Clear_net.Text = "CLEAR"
        Me.Clear_net.UseVisualStyleBackColor = True
        '
        'Stop_Check_net
        '
        Me.Stop_Check_net.Location = New System.Drawing.Point(12, 47)
        Me.Stop_Check_net.Name = "Stop_Check_net"
        Me.Stop_Check_net.Size = New System.Drawing.Size(60, 20)
        Me.Stop_Check_net.TabIndex = 0
        Me.Stop_Check_net.Text = "STOP "
        Me.Stop_Check_net.UseVisualStyleBackColor = True
        '
        'Set_Hum_Sensor
        '
        Me.Set_Hum_Sensor.AutoSize = True
        Me.Set_Hum_Sensor.Location = New System.Drawing.Point(15, 58)
        Me.Set_Hum_Sensor.Name = "Set_Hum_Sensor"
        Me.Set_Hum_Sensor.Size = New System.Drawing.Size(108, 17)
        Me.Set_Hum_Sensor.TabIndex = 6
        Me.Set_Hum_Sensor.Text = "Set Hum Sensors"
        Me.Set_Hum_Sensor.UseVisualStyleBackColor = True
        '
        'Normal_Panel
        '
        Me.Normal_Panel.Controls.Add(Me.Show_next)
        Me.Normal_Panel.Controls.Add(Me.Show_info)
        Me.Normal_Panel.Controls.Add(Me.Stored_Records_textbox)
        Me.Normal_Panel.Controls.Add(Me.Show_vanes)
        Me.Normal_Panel.Controls.Add(Me.Show_nodes)
        Me.Normal_Panel.Controls.Add(Me.Show_Lines)
        Me.Normal_Panel.Controls.Add(Me.Show_humidity)
        Me.Normal_Panel.Controls.Add(Me.Show_net)
        Me.Normal_Panel.Location = New System.Drawing.Point(248, 24)
        Me.Normal_Panel.Name = "Normal_Panel"
        Me.Normal_Panel.Size = New System.Drawing.Size(68, 130)
        Me.Normal_Panel.TabIndex = 11
        '
        'Show_next
        '
        Me.Show_next.Checked = True
        Me.Show_next.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Show_next.Location = New System.Drawing.Point(5, 46)
        Me.Show_next.Name = "Show_next"
        Me.Show_next.Size = New System.Drawing.Size(55, 15)
        Me.Show_next.TabIndex = 3
        Me.Show_next.Text = "NEXT"
        Me.Show_next.UseVisualStyleBackColor = True
        '
        'Show_info
        '
        Me.Show_info.AutoSize = True
        Me.Show_info.Checked = True
        Me.Show_info.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Show_info.Location = New System.Drawing.Point(5, 31)
        Me.Show_info.Name = "Show_info"
        Me.Show_info.Size = New System.Drawing.Size(51, 17)
        Me.Show_info.TabIndex = 3
        Me.Show_info.Text = "INFO"
        Me.Show_info.UseVisualStyleBackColor = True
        '
        'Stored_Records_textbox
        '
        Me.Stored_Records_textbox.Location = New System.Drawing.Point(5, 106)
        Me.Stored_Records_textbox.Name = "Stored_Records_textbox"
        Me.Stored_Records_textbox.Size = New System.Drawing.Size(55, 20)
        Me.Stored_Records_textbox.TabIndex = 15
        Me.Stored_Records_textbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Show_Lines
        '
        Me.Show_Lines.Location = New System.Drawing.Point(5, 60)
        Me.Show_Lines.Name = "Show_Lines"
        Me.Show_Lines.Size = New System.Drawing.Size(57, 16)
        Me.Show_Lines.TabIndex = 3
        Me.Show_Lines.Text = "LINES"
        Me.Show_Lines.UseVisualStyleBackColor = True
        '
        'Show_humidity
        '
        Me.Show_humidity.AutoSize = True
        Me.Show_humidity.Location = New System.Drawing.Point(5, 90)
        Me.Show_humidity.Name = "Show_humidity"
        Me.Show_humidity.Size = New System.Drawing.Size(54, 17)
        Me.Show_humidity.TabIndex = 3
        Me.Show_humidity.Text = "HUM."
        Me.Show_humidity.UseVisualStyleBackColor = True
        '
        'Vane_ContextMenuStrip
        '
        Me.Vane_ContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VANEONToolStripMenuItem})
        Me.Vane_ContextMenuStrip.Name = "Vane_ContextMenuStrip"
        Me.Vane_ContextMenuStrip.Size = New System.Drawing.Size(126, 26)
        '
        'VANEONToolStripMenuItem
        '
        Me.VANEONToolStripMenuItem.Name = "VANEONToolStripMenuItem"
        Me.VANEONToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.VANEONToolStripMenuItem.Text = "VANE ON"
        '
        'Programm_RichTextBox
        '
        Me.Programm_RichTextBox.Location = New System.Drawing.Point(455, 27)
        Me.Programm_RichTextBox.Name = "Programm_RichTextBox"
        Me.Programm_RichTextBox.Size = New System.Drawing.Size(367, 10)
        Me.Programm_RichTextBox.TabIndex = 12
        Me.Programm_RichTextBox.Text = ""
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1000
        '
        'Title_RichTextBox
        '
        Me.Title_RichTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.Title_RichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Title_RichTextBox.Enabled = False
        Me.Title_RichTextBox.Font = New System.Drawing.Font("Lucida Sans Typewriter", 8.25!)
        Me.Title_RichTextBox.Location = New System.Drawing.Point(2, 156)
        Me.Title_RichTextBox.Name = "Title_RichTextBox"
        Me.Title_RichTextBox.ReadOnly = True
        Me.Title_RichTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Title_RichTextBox.Size = New System.Drawing.Size(306, 14)
        Me.Title_RichTextBox.TabIndex = 8
        Me.Title_RichTextBox.Text = "ΗΜΕΡΑ        ΩΡΑ             ΒΑΝΑ      ΚΑΤΑΣΤΑΣΗ     ΛΙΤΡΑ     ΔΙΑΡΚΕΙΑ" & _
    "    ΛΙΤ/ΛΕΠΤΟ." & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Title_RichTextBox.WordWrap = False
        '
        'Process1
        '
        Me.Process1.StartInfo.Domain = ""
        Me.Process1.StartInfo.LoadUserProfile = False
        Me.Process1.StartInfo.Password = Nothing
        Me.Process1.StartInfo.StandardErrorEncoding = Nothing
        Me.Process1.StartInfo.StandardOutputEncoding = Nothing
        Me.Process1.StartInfo.UserName = ""
        Me.Process1.SynchronizingObject = Me
        '
        'Vane_control_Panel
        '
        Me.Vane_control_Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Vane_control_Panel.Controls.Add(Me.Label5)
        Me.Vane_control_Panel.Controls.Add(Me.VCP_Vave_on_time)
        Me.Vane_control_Panel.Controls.Add(Me.VCP_Vave_on)
        Me.Vane_control_Panel.Controls.Add(Me.VCP_Vave_List)
        Me.Vane_control_Panel.Controls.Add(Me.VCP_Vave_off)
        Me.Vane_control_Panel.Location = New System.Drawing.Point(1001, 40)
        Me.Vane_control_Panel.Name = "Vane_control_Panel"
        Me.Vane_control_Panel.Size = New System.Drawing.Size(98, 50)
        Me.Vane_control_Panel.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label5.Location = New System.Drawing.Point(68, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Sec"
        '
        'VCP_Vave_on_time
        '
        Me.VCP_Vave_on_time.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.VCP_Vave_on_time.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.VCP_Vave_on_time.Location = New System.Drawing.Point(43, 6)
        Me.VCP_Vave_on_time.Name = "VCP_Vave_on_time"
        Me.VCP_Vave_on_time.Size = New System.Drawing.Size(22, 13)
        Me.VCP_Vave_on_time.TabIndex = 1
        Me.VCP_Vave_on_time.Text = "60"
        Me.VCP_Vave_on_time.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'VCP_Vave_on
        '
        Me.VCP_Vave_on.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.VCP_Vave_on.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.VCP_Vave_on.Location = New System.Drawing.Point(3, 3)
        Me.VCP_Vave_on.Name = "VCP_Vave_on"
        Me.VCP_Vave_on.Size = New System.Drawing.Size(38, 20)
        Me.VCP_Vave_on.TabIndex = 0
        Me.VCP_Vave_on.Text = "ON"
        Me.VCP_Vave_on.UseVisualStyleBackColor = False
        '
        'VCP_Vave_List
        '
        Me.VCP_Vave_List.BackColor = System.Drawing.Color.White
        Me.VCP_Vave_List.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.VCP_Vave_List.Location = New System.Drawing.Point(50, 24)
        Me.VCP_Vave_List.Name = "VCP_Vave_List"
        Me.VCP_Vave_List.Size = New System.Drawing.Size(40, 20)
        Me.VCP_Vave_List.TabIndex = 0
        Me.VCP_Vave_List.Text = "LIST"
        Me.VCP_Vave_List.UseVisualStyleBackColor = False
        '
        'VCP_Vave_off
        '
        Me.VCP_Vave_off.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.VCP_Vave_off.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.VCP_Vave_off.Location = New System.Drawing.Point(3, 25)
        Me.VCP_Vave_off.Name = "VCP_Vave_off"
        Me.VCP_Vave_off.Size = New System.Drawing.Size(38, 20)
        Me.VCP_Vave_off.TabIndex = 0
        Me.VCP_Vave_off.Text = "OFF"
        Me.VCP_Vave_off.UseVisualStyleBackColor = False
        '
        'What_Button
        '
        Me.What_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.What_Button.Location = New System.Drawing.Point(633, 3)
        Me.What_Button.Name = "What_Button"
        Me.What_Button.Size = New System.Drawing.Size(25, 25)
        Me.What_Button.TabIndex = 16
        Me.What_Button.Text = "?"
        Me.What_Button.UseVisualStyleBackColor = True
        '
        'Hum_Set_Panel
        '
        Me.Hum_Set_Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Hum_Set_Panel.Controls.Add(Me.Hum_value)
        Me.Hum_Set_Panel.Controls.Add(Me.HumidityHighButton)
        Me.Hum_Set_Panel.Controls.Add(Me.Do_measr)
        Me.Hum_Set_Panel.Controls.Add(Me.Hum_exit)
        Me.Hum_Set_Panel.Controls.Add(Me.HumidityLowButton)
        Me.Hum_Set_Panel.Location = New System.Drawing.Point(1160, 43)
        Me.Hum_Set_Panel.Name = "Hum_Set_Panel"
        Me.Hum_Set_Panel.Size = New System.Drawing.Size(61, 150)
        Me.Hum_Set_Panel.TabIndex = 7
        '
        'Hum_value
        '
        Me.Hum_value.Location = New System.Drawing.Point(8, 67)
        Me.Hum_value.Name = "Hum_value"
        Me.Hum_value.Size = New System.Drawing.Size(43, 20)
        Me.Hum_value.TabIndex = 1
        Me.Hum_value.Text = "----"
        Me.Hum_value.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HumidityHighButton
        '
        Me.HumidityHighButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.HumidityHighButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.HumidityHighButton.ForeColor = System.Drawing.Color.Black
        Me.HumidityHighButton.Location = New System.Drawing.Point(5, 3)
        Me.HumidityHighButton.Name = "HumidityHighButton"
        Me.HumidityHighButton.Size = New System.Drawing.Size(50, 30)
        Me.HumidityHighButton.TabIndex = 0
        Me.HumidityHighButton.Text = "100%"
        Me.HumidityHighButton.UseVisualStyleBackColor = False
        '
        'Do_measr
        '
        Me.Do_measr.BackColor = System.Drawing.Color.White
        Me.Do_measr.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Do_measr.Location = New System.Drawing.Point(5, 91)
        Me.Do_measr.Name = "Do_measr"
        Me.Do_measr.Size = New System.Drawing.Size(50, 25)
        Me.Do_measr.TabIndex = 0
        Me.Do_measr.Text = "READ"
        Me.Do_measr.UseVisualStyleBackColor = False
        '
        'Hum_exit
        '
        Me.Hum_exit.BackColor = System.Drawing.Color.White
        Me.Hum_exit.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Hum_exit.Location = New System.Drawing.Point(4, 119)
        Me.Hum_exit.Name = "Hum_exit"
        Me.Hum_exit.Size = New System.Drawing.Size(50, 25)
        Me.Hum_exit.TabIndex = 0
        Me.Hum_exit.Text = "EXIT"
        Me.Hum_exit.UseVisualStyleBackColor = False
        '
        'HumidityLowButton
        '
        Me.HumidityLowButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.HumidityLowButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.HumidityLowButton.Location = New System.Drawing.Point(5, 34)
        Me.HumidityLowButton.Name = "HumidityLowButton"
        Me.HumidityLowButton.Size = New System.Drawing.Size(50, 30)
        Me.HumidityLowButton.TabIndex = 0
        Me.HumidityLowButton.Text = "00 %"
        Me.HumidityLowButton.UseVisualStyleBackColor = False
        '
        'Position_panel
        '
        Me.Position_panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Position_panel.Controls.Add(Me.Size_Adj_CheckBox)
        Me.Position_panel.Controls.Add(Me.Set_Hum_Sensor)
        Me.Position_panel.Controls.Add(Me.Position_Exit_Button)
        Me.Position_panel.Controls.Add(Me.Loc_adj_CheckBox)
        Me.Position_panel.Location = New System.Drawing.Point(7, 417)
        Me.Position_panel.Name = "Position_panel"
        Me.Position_panel.Size = New System.Drawing.Size(298, 115)
        Me.Position_panel.TabIndex = 10
        '
        'Size_Adj_CheckBox
        '
        Me.Size_Adj_CheckBox.AutoSize = True
        Me.Size_Adj_CheckBox.Location = New System.Drawing.Point(15, 35)
        Me.Size_Adj_CheckBox.Name = "Size_Adj_CheckBox"
        Me.Size_Adj_CheckBox.Size = New System.Drawing.Size(78, 17)
        Me.Size_Adj_CheckBox.TabIndex = 6
        Me.Size_Adj_CheckBox.Text = "Size Adjust"
        Me.Size_Adj_CheckBox.UseVisualStyleBackColor = True
        '
        'Position_Exit_Button
        '
        Me.Position_Exit_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Position_Exit_Button.Location = New System.Drawing.Point(242, 88)
        Me.Position_Exit_Button.Name = "Position_Exit_Button"
        Me.Position_Exit_Button.Size = New System.Drawing.Size(53, 24)
        Me.Position_Exit_Button.TabIndex = 3
        Me.Position_Exit_Button.Text = "EXIT"
        Me.Position_Exit_Button.UseVisualStyleBackColor = True
        '
        'Loc_adj_CheckBox
        '
        Me.Loc_adj_CheckBox.AutoSize = True
        Me.Loc_adj_CheckBox.Location = New System.Drawing.Point(15, 16)
        Me.Loc_adj_CheckBox.Name = "Loc_adj_CheckBox"
        Me.Loc_adj_CheckBox.Size = New System.Drawing.Size(95, 17)
        Me.Loc_adj_CheckBox.TabIndex = 6
        Me.Loc_adj_CheckBox.Text = "Position Adjust"
        Me.Loc_adj_CheckBox.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.Main_nb)
        Me.Panel10.Controls.Add(Me.Clear_net)
        Me.Panel10.Controls.Add(Me.Stop_Check_net)
        Me.Panel10.Controls.Add(Me.Start_Check_net)
        Me.Panel10.Controls.Add(Me.GroupBox1)
        Me.Panel10.Location = New System.Drawing.Point(109, 281)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(109, 122)
        Me.Panel10.TabIndex = 17
        Me.Panel10.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1284, 661)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.What_Button)
        Me.Controls.Add(Me.Settings_panel)
        Me.Controls.Add(Me.ColorPanel)
        Me.Controls.Add(Me.Password_Panel)
        Me.Controls.Add(Me.Hum_Set_Panel)
        Me.Controls.Add(Me.Vane_control_Panel)
        Me.Controls.Add(Me.Programm_RichTextBox)
        Me.Controls.Add(Me.Send_progarm_panel)
        Me.Controls.Add(Me.Normal_Panel)
        Me.Controls.Add(Me.Position_panel)
        Me.Controls.Add(Me.Net_Panel)
        Me.Controls.Add(Me.Title_RichTextBox)
        Me.Controls.Add(Me.RichTextBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximumSize = New System.Drawing.Size(1300, 700)
        Me.MinimumSize = New System.Drawing.Size(1300, 700)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ColorPanel.ResumeLayout(False)
        Me.Send_progarm_panel.ResumeLayout(False)
        Me.Send_progarm_panel.PerformLayout()
        Me.Settings_panel.ResumeLayout(False)
        Me.Settings_panel.PerformLayout()
        Me.Password_Panel.ResumeLayout(False)
        Me.Password_Panel.PerformLayout()
        Me.Net_Panel.ResumeLayout(False)
        Me.Net_Panel.PerformLayout()
        Me.Normal_Panel.ResumeLayout(False)
        Me.Normal_Panel.PerformLayout()
        Me.Vane_ContextMenuStrip.ResumeLayout(False)
        Me.Vane_control_Panel.ResumeLayout(False)
        Me.Vane_control_Panel.PerformLayout()
        Me.Hum_Set_Panel.ResumeLayout(False)
        Me.Hum_Set_Panel.PerformLayout()
        Me.Position_panel.ResumeLayout(False)
        Me.Position_panel.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
