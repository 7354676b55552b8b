Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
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
        Me.ΡΥΘΜΙΣΕΙΣToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.List_per_Hour = New System.Windows.Forms.ToolStripMenuItem()
        Me.List_per_Vane = New System.Windows.Forms.ToolStripMenuItem()
        Me.List_per_Node = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Send_programm_MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Set_Nodes_Vanes_MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΑΠΟΣΤΟΛΗ_ΡΥΘΜΙΣΕΩΝ_ΒΑΝΩΝ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Set_Com_Port = New System.Windows.Forms.ToolStripMenuItem()
        Me.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LoadImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Net_test_MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Time_Sync_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.INI_FILES = New System.Windows.Forms.ToolStripMenuItem()
        Me.SAVE_INI = New System.Windows.Forms.ToolStripMenuItem()
        Me.LOAD_INI = New System.Windows.Forms.ToolStripMenuItem()
        Me.Show_nodes = New System.Windows.Forms.CheckBox()
        Me.Show_net = New System.Windows.Forms.CheckBox()
        Me.Show_vanes = New System.Windows.Forms.CheckBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Test_Panel_RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Test_Panel = New System.Windows.Forms.Panel()
        Me.Destination = New System.Windows.Forms.TextBox()
        Me.Clear_button = New System.Windows.Forms.Button()
        Me.Close_test_panel_Button = New System.Windows.Forms.Button()
        Me.TEST3 = New System.Windows.Forms.Button()
        Me.TEST2 = New System.Windows.Forms.Button()
        Me.TEST1 = New System.Windows.Forms.Button()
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
        Me.Password_Panel = New System.Windows.Forms.Panel()
        Me.Password_button = New System.Windows.Forms.Button()
        Me.Password_Label = New System.Windows.Forms.Label()
        Me.Password_TextBox = New System.Windows.Forms.TextBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.Start_Check_net = New System.Windows.Forms.Button()
        Me.Net_Panel = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Main_nb = New System.Windows.Forms.Button()
        Me.Clear_net = New System.Windows.Forms.Button()
        Me.Stop_Check_net = New System.Windows.Forms.Button()
        Me.Set_Hum_Sensor = New System.Windows.Forms.CheckBox()
        Me.Size_Adj_CheckBox = New System.Windows.Forms.CheckBox()
        Me.NetExitButton = New System.Windows.Forms.Button()
        Me.Loc_adj_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Test_Mode_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Normal_Panel = New System.Windows.Forms.Panel()
        Me.Show_next = New System.Windows.Forms.CheckBox()
        Me.Show_info = New System.Windows.Forms.CheckBox()
        Me.Stored_Records_textbox = New System.Windows.Forms.TextBox()
        Me.Show_Lines = New System.Windows.Forms.CheckBox()
        Me.Parameter_Panel = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Rain_dur = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Global_percent = New System.Windows.Forms.TextBox()
        Me.Param_panel_exit = New System.Windows.Forms.Button()
        Me.Turn_off_vane_on_overflow_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Percent_method_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Wait_time = New System.Windows.Forms.TextBox()
        Me.Settings_panel = New System.Windows.Forms.Panel()
        Me.List_next_Vane = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Master_no = New System.Windows.Forms.TextBox()
        Me.Char_size = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.After_close = New System.Windows.Forms.TextBox()
        Me.Pre_open = New System.Windows.Forms.TextBox()
        Me.NLT_value = New System.Windows.Forms.TextBox()
        Me.NDR_value = New System.Windows.Forms.TextBox()
        Me.ALR_label = New System.Windows.Forms.Label()
        Me.VDR_value = New System.Windows.Forms.TextBox()
        Me.Settings_panel_exit = New System.Windows.Forms.Button()
        Me.Message_Box = New System.Windows.Forms.TextBox()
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
        Me.Hum_H = New System.Windows.Forms.Button()
        Me.Hum_exit = New System.Windows.Forms.Button()
        Me.Hum_L = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.Test_Panel.SuspendLayout()
        Me.ColorPanel.SuspendLayout()
        Me.Send_progarm_panel.SuspendLayout()
        Me.Password_Panel.SuspendLayout()
        Me.Net_Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Normal_Panel.SuspendLayout()
        Me.Parameter_Panel.SuspendLayout()
        Me.Settings_panel.SuspendLayout()
        Me.Vane_ContextMenuStrip.SuspendLayout()
        Me.Vane_control_Panel.SuspendLayout()
        Me.Hum_Set_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(310, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1152, 595)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ΑΡΧΕΙΟToolStripMenuItem, Me.FILEToolStripMenuItem, Me.SetupToolStripMenuItem})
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
        Me.FILEToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem, Me.ΡΥΘΜΙΣΕΙΣToolStripMenuItem, Me.ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem, Me.ToolStripSeparator3, Me.Send_programm_MenuItem, Me.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem, Me.ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem})
        Me.FILEToolStripMenuItem.Name = "FILEToolStripMenuItem"
        Me.FILEToolStripMenuItem.Size = New System.Drawing.Size(137, 20)
        Me.FILEToolStripMenuItem.Text = "ΠΡΟΓΡΑΜΜΑΤΙΣΜΟΣ"
        '
        'ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem
        '
        Me.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem.Name = "ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem"
        Me.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem.Text = "ΣΥΝΤΑΞΗ ΠΡΟΓΡΑΜΜΑΤΟΣ"
        '
        'ΡΥΘΜΙΣΕΙΣToolStripMenuItem
        '
        Me.ΡΥΘΜΙΣΕΙΣToolStripMenuItem.Name = "ΡΥΘΜΙΣΕΙΣToolStripMenuItem"
        Me.ΡΥΘΜΙΣΕΙΣToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.ΡΥΘΜΙΣΕΙΣToolStripMenuItem.Text = "ΡΥΘΜΙΣΕΙΣ ΠΡΟΓΡΑΜΜΑΤΟΣ"
        '
        'ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem
        '
        Me.ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.List_per_Hour, Me.List_per_Vane, Me.List_per_Node})
        Me.ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem.Name = "ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem"
        Me.ΕΜΦΑΝΙΣΗΕΚΤΕΛΕΣΙΜΟΥToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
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
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(247, 6)
        '
        'Send_programm_MenuItem
        '
        Me.Send_programm_MenuItem.Name = "Send_programm_MenuItem"
        Me.Send_programm_MenuItem.Size = New System.Drawing.Size(250, 22)
        Me.Send_programm_MenuItem.Text = "ΑΠΟΣΤΟΛΗ ΕΚΤΕΛΕΣΙΜΟΥ"
        '
        'ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem
        '
        Me.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem.Name = "ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem"
        Me.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem.Text = "ΕΠΑΝΑ ΑΠΟΣΤΟΛΗ"
        '
        'ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem
        '
        Me.ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem.Name = "ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem"
        Me.ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem.Text = "ΑΠΟΣΤΟΛΗ ΜΟΝΟ ΠΟΣΟΣΤΩΝ "
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem, Me.Set_Nodes_Vanes_MenuItem, Me.ΑΠΟΣΤΟΛΗ_ΡΥΘΜΙΣΕΩΝ_ΒΑΝΩΝ, Me.ToolStripSeparator1, Me.Set_Com_Port, Me.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem, Me.ToolStripSeparator2, Me.LoadImageToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.Net_test_MenuItem, Me.Time_Sync_ToolStripMenuItem, Me.INI_FILES})
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        Me.SetupToolStripMenuItem.Size = New System.Drawing.Size(97, 20)
        Me.SetupToolStripMenuItem.Text = "ΕΓΚΑΤΑΣΤΑΣΗ"
        '
        'ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem
        '
        Me.ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem.Name = "ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem"
        Me.ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem.Size = New System.Drawing.Size(259, 22)
        Me.ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem.Text = "ΕΝΗΜΕΡΩΣΗ 'NEXT'"
        '
        'Set_Nodes_Vanes_MenuItem
        '
        Me.Set_Nodes_Vanes_MenuItem.Name = "Set_Nodes_Vanes_MenuItem"
        Me.Set_Nodes_Vanes_MenuItem.Size = New System.Drawing.Size(259, 22)
        Me.Set_Nodes_Vanes_MenuItem.Text = "ΒΑΝΕΣ/ΚΟΜΒΟΙ"
        '
        'ΑΠΟΣΤΟΛΗ_ΡΥΘΜΙΣΕΩΝ_ΒΑΝΩΝ
        '
        Me.ΑΠΟΣΤΟΛΗ_ΡΥΘΜΙΣΕΩΝ_ΒΑΝΩΝ.Name = "ΑΠΟΣΤΟΛΗ_ΡΥΘΜΙΣΕΩΝ_ΒΑΝΩΝ"
        Me.ΑΠΟΣΤΟΛΗ_ΡΥΘΜΙΣΕΩΝ_ΒΑΝΩΝ.Size = New System.Drawing.Size(259, 22)
        Me.ΑΠΟΣΤΟΛΗ_ΡΥΘΜΙΣΕΩΝ_ΒΑΝΩΝ.Text = "ΑΠΟΣΤΟΛΗ ΡΥΘΜΙΣΕΩΝ ΒΑΝΩΝ"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(256, 6)
        '
        'Set_Com_Port
        '
        Me.Set_Com_Port.Name = "Set_Com_Port"
        Me.Set_Com_Port.Size = New System.Drawing.Size(259, 22)
        Me.Set_Com_Port.Text = "ΘΥΡΑ ΕΠΙΚΟΙΝΩΝΙΑΣ"
        '
        'ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem
        '
        Me.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem.Name = "ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem"
        Me.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem.Size = New System.Drawing.Size(259, 22)
        Me.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem.Text = "ΚΩΔΙΚΟΣ ΤΕΧΝΙΚΟΥ"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(256, 6)
        '
        'LoadImageToolStripMenuItem
        '
        Me.LoadImageToolStripMenuItem.Name = "LoadImageToolStripMenuItem"
        Me.LoadImageToolStripMenuItem.Size = New System.Drawing.Size(259, 22)
        Me.LoadImageToolStripMenuItem.Text = "ΠΛΑΝΟ ΕΓΚΑΤΑΣΤΑΣΗΣ"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(259, 22)
        Me.SettingsToolStripMenuItem.Text = "ΡΥΘΜΙΣΕΙΣ ΕΓΚΑΤΑΣΤΑΣΗΣ"
        '
        'Net_test_MenuItem
        '
        Me.Net_test_MenuItem.Name = "Net_test_MenuItem"
        Me.Net_test_MenuItem.Size = New System.Drawing.Size(259, 22)
        Me.Net_test_MenuItem.Text = "ΕΛΕΓΧΟΣ ΛΕΙΤΟΥΡΓΕΙΑΣ"
        '
        'Time_Sync_ToolStripMenuItem
        '
        Me.Time_Sync_ToolStripMenuItem.Name = "Time_Sync_ToolStripMenuItem"
        Me.Time_Sync_ToolStripMenuItem.Size = New System.Drawing.Size(259, 22)
        Me.Time_Sync_ToolStripMenuItem.Text = "ΕΠΑΝΕΚΙΝΗΣΗ ΠΡΟΓΡΑΜΜΑΤΩΝ"
        '
        'INI_FILES
        '
        Me.INI_FILES.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SAVE_INI, Me.LOAD_INI})
        Me.INI_FILES.Name = "INI_FILES"
        Me.INI_FILES.Size = New System.Drawing.Size(259, 22)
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
        'Show_nodes
        '
        Me.Show_nodes.AutoSize = True
        Me.Show_nodes.Checked = True
        Me.Show_nodes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Show_nodes.Location = New System.Drawing.Point(5, 5)
        Me.Show_nodes.Name = "Show_nodes"
        Me.Show_nodes.Size = New System.Drawing.Size(62, 17)
        Me.Show_nodes.TabIndex = 3
        Me.Show_nodes.Text = "ΚΟΜΒΟΙ"
        Me.Show_nodes.UseVisualStyleBackColor = True
        '
        'Show_net
        '
        Me.Show_net.AutoSize = True
        Me.Show_net.Location = New System.Drawing.Point(5, 83)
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
        Me.Show_vanes.Location = New System.Drawing.Point(5, 20)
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
        'Test_Panel_RichTextBox
        '
        Me.Test_Panel_RichTextBox.Font = New System.Drawing.Font("Lucida Sans Typewriter", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Test_Panel_RichTextBox.Location = New System.Drawing.Point(23, 3)
        Me.Test_Panel_RichTextBox.Name = "Test_Panel_RichTextBox"
        Me.Test_Panel_RichTextBox.Size = New System.Drawing.Size(834, 471)
        Me.Test_Panel_RichTextBox.TabIndex = 6
        Me.Test_Panel_RichTextBox.Text = ""
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 19200
        Me.SerialPort1.RtsEnable = True
        '
        'Test_Panel
        '
        Me.Test_Panel.AutoScroll = True
        Me.Test_Panel.Controls.Add(Me.Destination)
        Me.Test_Panel.Controls.Add(Me.Clear_button)
        Me.Test_Panel.Controls.Add(Me.Close_test_panel_Button)
        Me.Test_Panel.Controls.Add(Me.TEST3)
        Me.Test_Panel.Controls.Add(Me.TEST2)
        Me.Test_Panel.Controls.Add(Me.TEST1)
        Me.Test_Panel.Controls.Add(Me.Test_Panel_RichTextBox)
        Me.Test_Panel.Location = New System.Drawing.Point(359, 60)
        Me.Test_Panel.Name = "Test_Panel"
        Me.Test_Panel.Size = New System.Drawing.Size(860, 620)
        Me.Test_Panel.TabIndex = 7
        '
        'Destination
        '
        Me.Destination.Location = New System.Drawing.Point(643, 520)
        Me.Destination.Name = "Destination"
        Me.Destination.Size = New System.Drawing.Size(26, 20)
        Me.Destination.TabIndex = 8
        Me.Destination.Text = "18"
        '
        'Clear_button
        '
        Me.Clear_button.Location = New System.Drawing.Point(767, 492)
        Me.Clear_button.Name = "Clear_button"
        Me.Clear_button.Size = New System.Drawing.Size(79, 21)
        Me.Clear_button.TabIndex = 7
        Me.Clear_button.Text = "CLEAR"
        Me.Clear_button.UseVisualStyleBackColor = True
        '
        'Close_test_panel_Button
        '
        Me.Close_test_panel_Button.Location = New System.Drawing.Point(767, 530)
        Me.Close_test_panel_Button.Name = "Close_test_panel_Button"
        Me.Close_test_panel_Button.Size = New System.Drawing.Size(79, 21)
        Me.Close_test_panel_Button.TabIndex = 7
        Me.Close_test_panel_Button.Text = "CLOSE"
        Me.Close_test_panel_Button.UseVisualStyleBackColor = True
        '
        'TEST3
        '
        Me.TEST3.Location = New System.Drawing.Point(675, 546)
        Me.TEST3.Name = "TEST3"
        Me.TEST3.Size = New System.Drawing.Size(86, 21)
        Me.TEST3.TabIndex = 4
        Me.TEST3.Text = "TEST 3"
        Me.TEST3.UseVisualStyleBackColor = True
        '
        'TEST2
        '
        Me.TEST2.Location = New System.Drawing.Point(675, 519)
        Me.TEST2.Name = "TEST2"
        Me.TEST2.Size = New System.Drawing.Size(86, 21)
        Me.TEST2.TabIndex = 4
        Me.TEST2.Text = "Send Prog"
        Me.TEST2.UseVisualStyleBackColor = True
        '
        'TEST1
        '
        Me.TEST1.Location = New System.Drawing.Point(675, 492)
        Me.TEST1.Name = "TEST1"
        Me.TEST1.Size = New System.Drawing.Size(86, 21)
        Me.TEST1.TabIndex = 4
        Me.TEST1.Text = "Send Tim+van"
        Me.TEST1.UseVisualStyleBackColor = True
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
        Me.ColorPanel.Location = New System.Drawing.Point(323, 2)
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
        Me.Send_progarm_panel.Location = New System.Drawing.Point(337, 43)
        Me.Send_progarm_panel.Name = "Send_progarm_panel"
        Me.Send_progarm_panel.Size = New System.Drawing.Size(245, 634)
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
        Me.Send_exit_Button.Location = New System.Drawing.Point(157, 555)
        Me.Send_exit_Button.Name = "Send_exit_Button"
        Me.Send_exit_Button.Size = New System.Drawing.Size(71, 33)
        Me.Send_exit_Button.TabIndex = 0
        Me.Send_exit_Button.Text = "EXIT"
        Me.Send_exit_Button.UseVisualStyleBackColor = True
        '
        'Password_Panel
        '
        Me.Password_Panel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Password_Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Password_Panel.Controls.Add(Me.Password_button)
        Me.Password_Panel.Controls.Add(Me.Password_Label)
        Me.Password_Panel.Controls.Add(Me.Password_TextBox)
        Me.Password_Panel.Location = New System.Drawing.Point(212, 128)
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
        Me.RichTextBox2.Size = New System.Drawing.Size(306, 485)
        Me.RichTextBox2.TabIndex = 8
        Me.RichTextBox2.Text = ""
        '
        'Start_Check_net
        '
        Me.Start_Check_net.Location = New System.Drawing.Point(11, 16)
        Me.Start_Check_net.Name = "Start_Check_net"
        Me.Start_Check_net.Size = New System.Drawing.Size(60, 20)
        Me.Start_Check_net.TabIndex = 0
        Me.Start_Check_net.Text = "START"
        Me.Start_Check_net.UseVisualStyleBackColor = True
        '
        'Net_Panel
        '
        Me.Net_Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Net_Panel.Controls.Add(Me.GroupBox1)
        Me.Net_Panel.Controls.Add(Me.Set_Hum_Sensor)
        Me.Net_Panel.Controls.Add(Me.Size_Adj_CheckBox)
        Me.Net_Panel.Controls.Add(Me.NetExitButton)
        Me.Net_Panel.Controls.Add(Me.Loc_adj_CheckBox)
        Me.Net_Panel.Controls.Add(Me.Test_Mode_CheckBox)
        Me.Net_Panel.Location = New System.Drawing.Point(10, 485)
        Me.Net_Panel.Name = "Net_Panel"
        Me.Net_Panel.Size = New System.Drawing.Size(298, 115)
        Me.Net_Panel.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Main_nb)
        Me.GroupBox1.Controls.Add(Me.Clear_net)
        Me.GroupBox1.Controls.Add(Me.Start_Check_net)
        Me.GroupBox1.Controls.Add(Me.Stop_Check_net)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(155, 62)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CHECK NET"
        '
        'Main_nb
        '
        Me.Main_nb.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Main_nb.Location = New System.Drawing.Point(84, 38)
        Me.Main_nb.Name = "Main_nb"
        Me.Main_nb.Size = New System.Drawing.Size(64, 19)
        Me.Main_nb.TabIndex = 8
        Me.Main_nb.Text = "MAIN"
        Me.Main_nb.UseVisualStyleBackColor = True
        '
        'Clear_net
        '
        Me.Clear_net.Location = New System.Drawing.Point(84, 16)
        Me.Clear_net.Name = "Clear_net"
        Me.Clear_net.Size = New System.Drawing.Size(65, 19)
        Me.Clear_net.TabIndex = 1
        Me.Clear_net.Text = "CLEAR"
        Me.Clear_net.UseVisualStyleBackColor = True
        '
        'Stop_Check_net
        '
        Me.Stop_Check_net.Location = New System.Drawing.Point(12, 38)
        Me.Stop_Check_net.Name = "Stop_Check_net"
        Me.Stop_Check_net.Size = New System.Drawing.Size(60, 20)
        Me.Stop_Check_net.TabIndex = 0
        Me.Stop_Check_net.Text = "STOP "
        Me.Stop_Check_net.UseVisualStyleBackColor = True
        '
        'Set_Hum_Sensor
        '
        Me.Set_Hum_Sensor.AutoSize = True
        Me.Set_Hum_Sensor.Location = New System.Drawing.Point(166, 66)
        Me.Set_Hum_Sensor.Name = "Set_Hum_Sensor"
        Me.Set_Hum_Sensor.Size = New System.Drawing.Size(108, 17)
        Me.Set_Hum_Sensor.TabIndex = 6
        Me.Set_Hum_Sensor.Text = "Set Hum Sensors"
        Me.Set_Hum_Sensor.UseVisualStyleBackColor = True
        '
        'Size_Adj_CheckBox
        '
        Me.Size_Adj_CheckBox.AutoSize = True
        Me.Size_Adj_CheckBox.Location = New System.Drawing.Point(167, 45)
        Me.Size_Adj_CheckBox.Name = "Size_Adj_CheckBox"
        Me.Size_Adj_CheckBox.Size = New System.Drawing.Size(78, 17)
        Me.Size_Adj_CheckBox.TabIndex = 6
        Me.Size_Adj_CheckBox.Text = "Size Adjust"
        Me.Size_Adj_CheckBox.UseVisualStyleBackColor = True
        '
        'NetExitButton
        '
        Me.NetExitButton.Location = New System.Drawing.Point(242, 88)
        Me.NetExitButton.Name = "NetExitButton"
        Me.NetExitButton.Size = New System.Drawing.Size(53, 24)
        Me.NetExitButton.TabIndex = 3
        Me.NetExitButton.Text = "EXIT"
        Me.NetExitButton.UseVisualStyleBackColor = True
        '
        'Loc_adj_CheckBox
        '
        Me.Loc_adj_CheckBox.AutoSize = True
        Me.Loc_adj_CheckBox.Location = New System.Drawing.Point(167, 26)
        Me.Loc_adj_CheckBox.Name = "Loc_adj_CheckBox"
        Me.Loc_adj_CheckBox.Size = New System.Drawing.Size(95, 17)
        Me.Loc_adj_CheckBox.TabIndex = 6
        Me.Loc_adj_CheckBox.Text = "Position Adjust"
        Me.Loc_adj_CheckBox.UseVisualStyleBackColor = True
        '
        'Test_Mode_CheckBox
        '
        Me.Test_Mode_CheckBox.AutoSize = True
        Me.Test_Mode_CheckBox.Location = New System.Drawing.Point(167, 8)
        Me.Test_Mode_CheckBox.Name = "Test_Mode_CheckBox"
        Me.Test_Mode_CheckBox.Size = New System.Drawing.Size(77, 17)
        Me.Test_Mode_CheckBox.TabIndex = 6
        Me.Test_Mode_CheckBox.Text = "Test Mode"
        Me.Test_Mode_CheckBox.UseVisualStyleBackColor = True
        '
        'Normal_Panel
        '
        Me.Normal_Panel.Controls.Add(Me.Show_next)
        Me.Normal_Panel.Controls.Add(Me.Show_info)
        Me.Normal_Panel.Controls.Add(Me.Stored_Records_textbox)
        Me.Normal_Panel.Controls.Add(Me.Show_vanes)
        Me.Normal_Panel.Controls.Add(Me.Show_nodes)
        Me.Normal_Panel.Controls.Add(Me.Show_Lines)
        Me.Normal_Panel.Controls.Add(Me.Show_net)
        Me.Normal_Panel.Location = New System.Drawing.Point(238, 27)
        Me.Normal_Panel.Name = "Normal_Panel"
        Me.Normal_Panel.Size = New System.Drawing.Size(68, 123)
        Me.Normal_Panel.TabIndex = 11
        '
        'Show_next
        '
        Me.Show_next.AutoSize = True
        Me.Show_next.Checked = True
        Me.Show_next.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Show_next.Location = New System.Drawing.Point(5, 51)
        Me.Show_next.Name = "Show_next"
        Me.Show_next.Size = New System.Drawing.Size(55, 17)
        Me.Show_next.TabIndex = 3
        Me.Show_next.Text = "NEXT"
        Me.Show_next.UseVisualStyleBackColor = True
        '
        'Show_info
        '
        Me.Show_info.AutoSize = True
        Me.Show_info.Checked = True
        Me.Show_info.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Show_info.Location = New System.Drawing.Point(5, 36)
        Me.Show_info.Name = "Show_info"
        Me.Show_info.Size = New System.Drawing.Size(51, 17)
        Me.Show_info.TabIndex = 3
        Me.Show_info.Text = "INFO"
        Me.Show_info.UseVisualStyleBackColor = True
        '
        'Stored_Records_textbox
        '
        Me.Stored_Records_textbox.Location = New System.Drawing.Point(5, 101)
        Me.Stored_Records_textbox.Name = "Stored_Records_textbox"
        Me.Stored_Records_textbox.Size = New System.Drawing.Size(55, 20)
        Me.Stored_Records_textbox.TabIndex = 15
        Me.Stored_Records_textbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Show_Lines
        '
        Me.Show_Lines.AutoSize = True
        Me.Show_Lines.Location = New System.Drawing.Point(5, 67)
        Me.Show_Lines.Name = "Show_Lines"
        Me.Show_Lines.Size = New System.Drawing.Size(57, 17)
        Me.Show_Lines.TabIndex = 3
        Me.Show_Lines.Text = "LINES"
        Me.Show_Lines.UseVisualStyleBackColor = True
        '
        'Parameter_Panel
        '
        Me.Parameter_Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Parameter_Panel.Controls.Add(Me.Label9)
        Me.Parameter_Panel.Controls.Add(Me.Rain_dur)
        Me.Parameter_Panel.Controls.Add(Me.Label10)
        Me.Parameter_Panel.Controls.Add(Me.TextBox1)
        Me.Parameter_Panel.Controls.Add(Me.Label3)
        Me.Parameter_Panel.Controls.Add(Me.Global_percent)
        Me.Parameter_Panel.Controls.Add(Me.Param_panel_exit)
        Me.Parameter_Panel.Location = New System.Drawing.Point(8, 353)
        Me.Parameter_Panel.Name = "Parameter_Panel"
        Me.Parameter_Panel.Size = New System.Drawing.Size(300, 115)
        Me.Parameter_Panel.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label9.Location = New System.Drawing.Point(42, 39)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(170, 16)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Διάρκεια βροχης, λεπτα"
        '
        'Rain_dur
        '
        Me.Rain_dur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Rain_dur.Location = New System.Drawing.Point(6, 38)
        Me.Rain_dur.Name = "Rain_dur"
        Me.Rain_dur.Size = New System.Drawing.Size(35, 20)
        Me.Rain_dur.TabIndex = 4
        Me.Rain_dur.Text = "00"
        Me.Rain_dur.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label10.Location = New System.Drawing.Point(41, 62)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(242, 16)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Ημερες μεταθεσης προγραμματος"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(5, 61)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(35, 20)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.Text = "1"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label3.Location = New System.Drawing.Point(42, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(244, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Γενικό ποσοστό διάρκειας ποτισμ."
        '
        'Global_percent
        '
        Me.Global_percent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Global_percent.Location = New System.Drawing.Point(6, 14)
        Me.Global_percent.Name = "Global_percent"
        Me.Global_percent.Size = New System.Drawing.Size(35, 20)
        Me.Global_percent.TabIndex = 4
        Me.Global_percent.Text = "100"
        Me.Global_percent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Param_panel_exit
        '
        Me.Param_panel_exit.Location = New System.Drawing.Point(244, 88)
        Me.Param_panel_exit.Name = "Param_panel_exit"
        Me.Param_panel_exit.Size = New System.Drawing.Size(53, 24)
        Me.Param_panel_exit.TabIndex = 3
        Me.Param_panel_exit.Text = "EXIT"
        Me.Param_panel_exit.UseVisualStyleBackColor = True
        '
        'Turn_off_vane_on_overflow_CheckBox
        '
        Me.Turn_off_vane_on_overflow_CheckBox.AutoSize = True
        Me.Turn_off_vane_on_overflow_CheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Turn_off_vane_on_overflow_CheckBox.Location = New System.Drawing.Point(155, 29)
        Me.Turn_off_vane_on_overflow_CheckBox.Name = "Turn_off_vane_on_overflow_CheckBox"
        Me.Turn_off_vane_on_overflow_CheckBox.Size = New System.Drawing.Size(127, 17)
        Me.Turn_off_vane_on_overflow_CheckBox.TabIndex = 6
        Me.Turn_off_vane_on_overflow_CheckBox.Text = "Turn off vane on max"
        Me.Turn_off_vane_on_overflow_CheckBox.UseVisualStyleBackColor = True
        '
        'Percent_method_CheckBox
        '
        Me.Percent_method_CheckBox.AutoSize = True
        Me.Percent_method_CheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Percent_method_CheckBox.Location = New System.Drawing.Point(155, 44)
        Me.Percent_method_CheckBox.Name = "Percent_method_CheckBox"
        Me.Percent_method_CheckBox.Size = New System.Drawing.Size(132, 17)
        Me.Percent_method_CheckBox.TabIndex = 6
        Me.Percent_method_CheckBox.Text = "Percents => programm"
        Me.Percent_method_CheckBox.UseVisualStyleBackColor = True
        '
        'Wait_time
        '
        Me.Wait_time.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Wait_time.Location = New System.Drawing.Point(150, 69)
        Me.Wait_time.Name = "Wait_time"
        Me.Wait_time.Size = New System.Drawing.Size(35, 20)
        Me.Wait_time.TabIndex = 4
        Me.Wait_time.Text = "6"
        Me.Wait_time.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Settings_panel
        '
        Me.Settings_panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Settings_panel.Controls.Add(Me.Percent_method_CheckBox)
        Me.Settings_panel.Controls.Add(Me.Turn_off_vane_on_overflow_CheckBox)
        Me.Settings_panel.Controls.Add(Me.List_next_Vane)
        Me.Settings_panel.Controls.Add(Me.Label8)
        Me.Settings_panel.Controls.Add(Me.Label4)
        Me.Settings_panel.Controls.Add(Me.Label7)
        Me.Settings_panel.Controls.Add(Me.Master_no)
        Me.Settings_panel.Controls.Add(Me.Char_size)
        Me.Settings_panel.Controls.Add(Me.Wait_time)
        Me.Settings_panel.Controls.Add(Me.Label6)
        Me.Settings_panel.Controls.Add(Me.Label2)
        Me.Settings_panel.Controls.Add(Me.Label1)
        Me.Settings_panel.Controls.Add(Me.After_close)
        Me.Settings_panel.Controls.Add(Me.Pre_open)
        Me.Settings_panel.Controls.Add(Me.NLT_value)
        Me.Settings_panel.Controls.Add(Me.NDR_value)
        Me.Settings_panel.Controls.Add(Me.ALR_label)
        Me.Settings_panel.Controls.Add(Me.VDR_value)
        Me.Settings_panel.Controls.Add(Me.Settings_panel_exit)
        Me.Settings_panel.Location = New System.Drawing.Point(8, 195)
        Me.Settings_panel.Name = "Settings_panel"
        Me.Settings_panel.Size = New System.Drawing.Size(300, 137)
        Me.Settings_panel.TabIndex = 10
        '
        'List_next_Vane
        '
        Me.List_next_Vane.AutoSize = True
        Me.List_next_Vane.Location = New System.Drawing.Point(155, 13)
        Me.List_next_Vane.Name = "List_next_Vane"
        Me.List_next_Vane.Size = New System.Drawing.Size(92, 17)
        Me.List_next_Vane.TabIndex = 6
        Me.List_next_Vane.Text = "List next vane"
        Me.List_next_Vane.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(46, 74)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Master Vane No"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(191, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Vane open delay"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(45, 115)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(91, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Master after-close"
        '
        'Master_no
        '
        Me.Master_no.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Master_no.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Master_no.Location = New System.Drawing.Point(5, 69)
        Me.Master_no.Name = "Master_no"
        Me.Master_no.Size = New System.Drawing.Size(35, 20)
        Me.Master_no.TabIndex = 4
        Me.Master_no.Text = "0"
        Me.Master_no.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Char_size
        '
        Me.Char_size.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Char_size.Location = New System.Drawing.Point(150, 95)
        Me.Char_size.Name = "Char_size"
        Me.Char_size.Size = New System.Drawing.Size(35, 20)
        Me.Char_size.TabIndex = 4
        Me.Char_size.Text = "22"
        Me.Char_size.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(45, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Master pre-open"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(46, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Node Log Rate "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(46, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Node data Rate Min"
        '
        'After_close
        '
        Me.After_close.Location = New System.Drawing.Point(5, 111)
        Me.After_close.Name = "After_close"
        Me.After_close.Size = New System.Drawing.Size(35, 20)
        Me.After_close.TabIndex = 4
        Me.After_close.Text = "10"
        Me.After_close.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Pre_open
        '
        Me.Pre_open.Location = New System.Drawing.Point(5, 90)
        Me.Pre_open.Name = "Pre_open"
        Me.Pre_open.Size = New System.Drawing.Size(35, 20)
        Me.Pre_open.TabIndex = 4
        Me.Pre_open.Text = "10"
        Me.Pre_open.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NLT_value
        '
        Me.NLT_value.Location = New System.Drawing.Point(6, 47)
        Me.NLT_value.Name = "NLT_value"
        Me.NLT_value.Size = New System.Drawing.Size(35, 20)
        Me.NLT_value.TabIndex = 4
        Me.NLT_value.Text = "12"
        Me.NLT_value.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NDR_value
        '
        Me.NDR_value.Location = New System.Drawing.Point(6, 26)
        Me.NDR_value.Name = "NDR_value"
        Me.NDR_value.Size = New System.Drawing.Size(35, 20)
        Me.NDR_value.TabIndex = 4
        Me.NDR_value.Text = "10"
        Me.NDR_value.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ALR_label
        '
        Me.ALR_label.AutoSize = True
        Me.ALR_label.Location = New System.Drawing.Point(45, 10)
        Me.ALR_label.Name = "ALR_label"
        Me.ALR_label.Size = New System.Drawing.Size(106, 13)
        Me.ALR_label.TabIndex = 5
        Me.ALR_label.Text = "Vane Data Rate Sec"
        '
        'VDR_value
        '
        Me.VDR_value.Location = New System.Drawing.Point(6, 5)
        Me.VDR_value.Name = "VDR_value"
        Me.VDR_value.Size = New System.Drawing.Size(35, 20)
        Me.VDR_value.TabIndex = 4
        Me.VDR_value.Text = "6"
        Me.VDR_value.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Settings_panel_exit
        '
        Me.Settings_panel_exit.Location = New System.Drawing.Point(239, 105)
        Me.Settings_panel_exit.Name = "Settings_panel_exit"
        Me.Settings_panel_exit.Size = New System.Drawing.Size(53, 24)
        Me.Settings_panel_exit.TabIndex = 3
        Me.Settings_panel_exit.Text = "EXIT"
        Me.Settings_panel_exit.UseVisualStyleBackColor = True
        '
        'Message_Box
        '
        Me.Message_Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Message_Box.Location = New System.Drawing.Point(8, 23)
        Me.Message_Box.Multiline = True
        Me.Message_Box.Name = "Message_Box"
        Me.Message_Box.ReadOnly = True
        Me.Message_Box.Size = New System.Drawing.Size(293, 120)
        Me.Message_Box.TabIndex = 15
        Me.Message_Box.Text = "message"
        Me.Message_Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        Me.Title_RichTextBox.Font = New System.Drawing.Font("Lucida Sans Typewriter", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title_RichTextBox.Location = New System.Drawing.Point(2, 156)
        Me.Title_RichTextBox.Name = "Title_RichTextBox"
        Me.Title_RichTextBox.ReadOnly = True
        Me.Title_RichTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Title_RichTextBox.Size = New System.Drawing.Size(306, 14)
        Me.Title_RichTextBox.TabIndex = 8
        Me.Title_RichTextBox.Text = "ΗΜΕΡΑ        ΩΡΑ             ΒΑΝΑ      ΚΑΤΑΣΤΑΣΗ " &
    "    ΛΙΤΡΑ     ΔΙΑΡΚΕΙΑ    ΛΙΤ/ΛΕΠΤΟ." & Global.Microsoft.VisualBasic.ChrW(10)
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
        Me.Vane_control_Panel.Location = New System.Drawing.Point(655, 40)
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
        Me.What_Button.Location = New System.Drawing.Point(525, 2)
        Me.What_Button.Name = "What_Button"
        Me.What_Button.Size = New System.Drawing.Size(25, 25)
        Me.What_Button.TabIndex = 16
        Me.What_Button.Text = "?"
        Me.What_Button.UseVisualStyleBackColor = True
        '
        'Hum_Set_Panel
        '
        Me.Hum_Set_Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Hum_Set_Panel.Controls.Add(Me.TextBox2)
        Me.Hum_Set_Panel.Controls.Add(Me.Hum_H)
        Me.Hum_Set_Panel.Controls.Add(Me.Hum_exit)
        Me.Hum_Set_Panel.Controls.Add(Me.Hum_L)
        Me.Hum_Set_Panel.Location = New System.Drawing.Point(789, 40)
        Me.Hum_Set_Panel.Name = "Hum_Set_Panel"
        Me.Hum_Set_Panel.Size = New System.Drawing.Size(61, 125)
        Me.Hum_Set_Panel.TabIndex = 7
        '
        'Hum_H
        '
        Me.Hum_H.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Hum_H.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Hum_H.Location = New System.Drawing.Point(5, 3)
        Me.Hum_H.Name = "Hum_H"
        Me.Hum_H.Size = New System.Drawing.Size(46, 30)
        Me.Hum_H.TabIndex = 0
        Me.Hum_H.Text = "100%"
        Me.Hum_H.UseVisualStyleBackColor = False
        '
        'Hum_exit
        '
        Me.Hum_exit.BackColor = System.Drawing.Color.White
        Me.Hum_exit.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Hum_exit.Location = New System.Drawing.Point(5, 90)
        Me.Hum_exit.Name = "Hum_exit"
        Me.Hum_exit.Size = New System.Drawing.Size(46, 30)
        Me.Hum_exit.TabIndex = 0
        Me.Hum_exit.Text = "EXIT"
        Me.Hum_exit.UseVisualStyleBackColor = False
        '
        'Hum_L
        '
        Me.Hum_L.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Hum_L.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Hum_L.Location = New System.Drawing.Point(5, 34)
        Me.Hum_L.Name = "Hum_L"
        Me.Hum_L.Size = New System.Drawing.Size(46, 30)
        Me.Hum_L.TabIndex = 0
        Me.Hum_L.Text = "00 %"
        Me.Hum_L.UseVisualStyleBackColor = False
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(7, 67)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(43, 20)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Text = "----"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1284, 661)
        Me.ControlBox = False
        Me.Controls.Add(Me.What_Button)
        Me.Controls.Add(Me.Message_Box)
        Me.Controls.Add(Me.ColorPanel)
        Me.Controls.Add(Me.Password_Panel)
        Me.Controls.Add(Me.Hum_Set_Panel)
        Me.Controls.Add(Me.Vane_control_Panel)
        Me.Controls.Add(Me.Programm_RichTextBox)
        Me.Controls.Add(Me.Send_progarm_panel)
        Me.Controls.Add(Me.Normal_Panel)
        Me.Controls.Add(Me.Parameter_Panel)
        Me.Controls.Add(Me.Net_Panel)
        Me.Controls.Add(Me.Settings_panel)
        Me.Controls.Add(Me.Title_RichTextBox)
        Me.Controls.Add(Me.RichTextBox2)
        Me.Controls.Add(Me.Test_Panel)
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
        Me.Test_Panel.ResumeLayout(False)
        Me.Test_Panel.PerformLayout()
        Me.ColorPanel.ResumeLayout(False)
        Me.Send_progarm_panel.ResumeLayout(False)
        Me.Send_progarm_panel.PerformLayout()
        Me.Password_Panel.ResumeLayout(False)
        Me.Password_Panel.PerformLayout()
        Me.Net_Panel.ResumeLayout(False)
        Me.Net_Panel.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.Normal_Panel.ResumeLayout(False)
        Me.Normal_Panel.PerformLayout()
        Me.Parameter_Panel.ResumeLayout(False)
        Me.Parameter_Panel.PerformLayout()
        Me.Settings_panel.ResumeLayout(False)
        Me.Settings_panel.PerformLayout()
        Me.Vane_ContextMenuStrip.ResumeLayout(False)
        Me.Vane_control_Panel.ResumeLayout(False)
        Me.Vane_control_Panel.PerformLayout()
        Me.Hum_Set_Panel.ResumeLayout(False)
        Me.Hum_Set_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
