' Builds and redraws the network map in the right-hand picture area, and sets up the main form.
' Form1_Load fixes the layout, creates working folders, loads the program file and builds the node
' tables from it, opens the serial port and draws the map. Refreshnet redraws the map in a fixed
' order: first the background image, then node buttons and vane labels, which are created the
' first time they are needed, then vane-to-node lines and node-to-node link lines.
' GlobalVariables.vanepar(k).Vnode packs node and slot for each vane, and nodes_Vane_update builds
' the reverse table Node_vane from it. Clicks on the map store the chosen number in usednn and the
' kind in usedtype, and the panel buttons then act on that number.
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#Region "Global veriables"


    ''' <summary>
    ''' Node arrays are declared (Maxnodes), so they have Maxnodes + 1 entries and indexes 0 to
    ''' Maxnodes are valid; node numbers start at 1. The map routines accept node numbers taken from
    ''' Vnode only from 1 to Maxnodes - 1.
    ''' </summary>
    Const Maxnodes As Integer = 50
    Const maxnodesteps As Integer = 90
    Const Trans_Rate As Byte = 6 ' 6 stigmes xeiristikis allagis  at 100 ms
    ''' <summary>
    ''' This evaluates to 650 ticks.
    ''' </summary>
    Const ComTimeout_value As Integer = 65 * 10      'sec * 1/10sec ticks
    ''' <summary>
    ''' The window title always starts with this text; Rfsh_Header adds the program file name and
    ''' port name after it.
    ''' </summary>
    Const Headertext As String = "WATER-NET 33"

    Dim StartUpPending As Boolean
    Dim ic As Integer


    ''' <summary>
    ''' Per-node flag, 1 or 0, that a plain left-click on the node toggles. Draw_node_Lines draws
    ''' the links of flagged nodes even when Show_net is unchecked.
    ''' </summary>
    Dim Node_show(Maxnodes) As Byte
    Dim Node_vane_steps(Maxnodes, 9) As Byte

    ''' <summary>
    ''' Per-node program steps, indexed (node, step), with steps 0 to maxnodesteps.
    ''' </summary>
    Dim Node_Prg_time(Maxnodes, maxnodesteps) As Integer
    Dim Node_Prg_day(Maxnodes, maxnodesteps) As Byte
    Dim Node_Prg_Every(Maxnodes, maxnodesteps) As Byte
    Dim Node_Prg_vane(Maxnodes, maxnodesteps) As Byte
    Dim Node_Prg_Vanno(Maxnodes, maxnodesteps) As Short
    Dim Node_Prg_dur(Maxnodes, maxnodesteps) As Integer

    Dim Node_Log_timeout(Maxnodes) As Short
    ''' <summary>
    ''' A right-click on a node sets that node's entry to 2.
    ''' </summary>
    Dim Node_Rtcrfs(Maxnodes) As Byte

    Const NEXTRFS As Integer = 8
    Const LDFIRFS As Integer = 512
    Const SESTRFS As Integer = 1024
    ''' <summary>
    ''' Width in pixels of the left text column. The picture area starts at Txtsiz + 4, and the
    ''' panels and text boxes are placed relative to this width.
    ''' </summary>
    Const Txtsiz As Integer = 390

    Friend EnLoc As Integer = 0
#End Region
#Region "EXE Main global veriables"
    ''' <summary>
    ''' The last four fields hold the current selection on the map.
    ''' </summary>
    Dim newdat As Integer = 0
    Dim dpnt As Integer = 0
    ''' <summary>
    ''' Number of the node or vane last clicked; the vane control panel buttons act on it.
    ''' </summary>
    Dim usednn As Integer = 0
    ''' <summary>
    ''' 1 after a node is picked and 2 after a vane is picked, in location-adjust mode or from the
    ''' vane control panel.
    ''' </summary>
    Dim usedtype As Integer = 0


    Dim in_draw As Boolean
    Dim Changed_Node As Byte


    Dim value(Maxnodes) As Integer

    Dim TXbuff(99) As Byte
    Dim TXbuff2(9) As Byte

    Dim RXbuff(99) As Byte
    Dim textbox(8) As TextBox
    Dim textbut(8) As Button
    Dim boxA(Maxnodes) As TextBox
    Dim boxB(Maxnodes) As TextBox
    Dim boxC(Maxnodes) As TextBox
    Dim boxD(Maxnodes) As TextBox
    Dim boxE(Maxnodes) As TextBox

    ''' <summary>
    ''' Indexed by vane number k and created by Add_new_vane the first time Show_nodes_and_vanes
    ''' needs that vane. The other three arrays are the duration, liter and next-run labels shown
    ''' under each vane.
    ''' </summary>
    Dim Vane(100) As Label
    Dim Vlit(100) As Label
    Dim VDur(100) As Label
    Dim VNxt(100) As Label

    ''' <summary>
    ''' Index n is the node number. Ninfo entries exist only for n &gt; 1, and Node_Location keeps a
    ''' node's position even before its button is created.
    ''' </summary>
    Dim node_Box(Maxnodes) As Button
    Dim Ninfo(Maxnodes) As Label
    Dim Node_Location(Maxnodes) As Point
    Dim Node_netimeout(Maxnodes) As Short
    Dim Node_ComTimeout(Maxnodes) As Short

    Dim Node_steps_stored(Maxnodes) As Byte
    Dim Node_steps_transmited(Maxnodes) As Byte
    Dim Node_steps_verified(Maxnodes) As Byte
    Dim Node_steps_cnt(Maxnodes) As Byte
    Dim Node_state(Maxnodes) As Byte
    Dim Node_battery(Maxnodes) As Short
    Dim Node_RTC(Maxnodes) As Integer
    Dim Node_Next(Maxnodes) As Integer
    Dim Node_Vers(Maxnodes) As Byte
    Dim Node_Temp(Maxnodes) As Byte

    ''' <summary>
    ''' Node_vane(node, slot) holds the vane number attached to that slot, as filled by
    ''' nodes_Vane_update. Node_nb and Node_rs hold up to 13 neighbour numbers per node with a
    ''' matching signal value; Draw_node_Lines reads entries 0 to 12.
    ''' </summary>
    Dim Node_vane(Maxnodes, 9) As Byte
    Dim Node_nb(Maxnodes, 13) As Byte
    Dim Node_rs(Maxnodes, 13) As Byte

    ' Master progarm loader
    Dim Exelist_time(200) As Integer
    ''' <summary>
    ''' Master program list, indexed 0 to 200.
    ''' </summary>
    Dim Exelist_vane(200) As Integer
    Dim Exelist_dur(200) As Integer
    Dim Exelist_Group(200) As Integer
    Dim Exelist_Mult(200) As Integer
    Dim Exelist_Every(200) As Byte
    Dim Exelist_Day(200) As Integer

    Dim studentList(99) As stud

#End Region

#Region "VB net code"


#Region "ΒΑΣΙΚΕΣ ΡΟΥΤΙΝΕΣ ΦΟΡΜΑΣ"

    ''' <summary>
    ''' The order matters here. The wide limits from EnResize apply while Load_initval runs, and the
    ''' program file must be loaded before the node tables are built from it.
    ''' </summary>
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        EnResize()
        Load_initval()

        ' Setting both limits to the current size stops the window from being resized after
        ' loading.
        MaximumSize = Size
        MinimumSize = Size


        Text = Headertext

        ' The picture area, the "?" button and the program panel sit just right of the text
        ' column; Normal_Panel overlaps it by 75 pixels.
        PictureBox1.Location = New Point(Txtsiz + 4, 27)
        What_Button.Location = New Point(Txtsiz + 4, What_Button.Location.Y)
        Normal_Panel.Location = New Point(Txtsiz - 75, 27)      ' ΥΠΟΜΕΝΟ 2018

        Send_progarm_panel.Location = New Point(Txtsiz + 9, 32)
        Test_Panel.Visible = False


        Dim P As Point = PictureBox1.Location
        ' A single packed value gives X = P.X + P.Y + 3 and Y = 0: the legend sits in the menu
        ' row, right of the "?" button.
        ColorPanel.Location = New Point(P.X + P.Y + 3)
        ' P now points 20 pixels right of and 10 pixels below the picture area's corner, so the
        ' program text box sits inside the map.
        P.X += 20
        P.Y += 10

        RichTextBox2.Width = Txtsiz
        Title_RichTextBox.Width = Txtsiz
        Programm_RichTextBox.Width = 610
        Programm_RichTextBox.Height = PictureBox1.Height - 20
        Programm_RichTextBox.Location = P
        Programm_RichTextBox.Visible = False
        Programm_RichTextBox.Font = New Font("Lucida Console", 12, FontStyle.Regular, GraphicsUnit.Point, CType(161, Byte))

        ' Starts in the non-technician mode; the technician menu items below stay hidden.
        GlobalVariables.Technician = False


        Send_progarm_panel.Visible = False

        Vane_control_Panel.Visible = False
        Password_Panel.Visible = False
        Stored_Records_textbox.Visible = False

        SettingsToolStripMenuItem.Visible = False
        LoadImageToolStripMenuItem.Visible = False
        ColorPanel.Visible = False

        Message_Box.Visible = False
        Message_Box.Location = New Point(4, 27)
        Message_Box.Width = 293
        Message_Box.Height = 120

        Sub_panels_off()
        ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem.Visible = True
        SettingsToolStripMenuItem.Visible = False
        LoadImageToolStripMenuItem.Visible = False
        Hum_Set_Panel.Visible = False

        ' If one folder fails, the message is shown and loading continues. Folders that already
        ' exist cause no error.
        Try
            My.Computer.FileSystem.CreateDirectory("C:\WATERNET\PROGRAMMS")
            My.Computer.FileSystem.CreateDirectory("C:\WATERNET\LOGS")
            My.Computer.FileSystem.CreateDirectory("C:\WATERNET\INI")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        SerialPort_Error = 0


        Loadprogram(GlobalVariables.Prog_File)
        ' The master vane number is read from the Master_no text only after the program file is
        ' loaded. The next three calls then work from GlobalVariables.vanepar.
        Masterno = Master_no.Text             ' The Master valve
        nodes_Vane_update()
        Make_exelist()
        Update_node_progsteps()

        If Percent_method_CheckBox.Checked Then
            ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem.Visible = False
        End If

        ' The port is opened before Rfsh_Header, so the title shows the port name.
        OpenComPort()

        Rfsh_Header()
        Refreshnet()

        ' Takes characters 0, 2, 5 and 6 of the saved value when it has more than 6 characters.
        ' For example, "abcdefg" gives "a" + "c" + "fg" = "acfg".
        If Password_save.Length > 6 Then
            Password_text = Password_save.Substring(0, 1) + Password_save.Substring(2, 1) + Password_save.Substring(5, 2)
        End If
        check_password("1367")

        start_delay = 0

    End Sub

    Private Sub Sub_panels_off()
        ' This sub panels are placed at exactly the same locations within the form1
        Net_Panel.Visible = False
        Settings_panel.Visible = False
        Parameter_Panel.Visible = False
    End Sub

    ''' <summary>
    ''' Uses only the file name, without its folder. For example, a file named net.prg gives
    ''' "WATER-NET 33   (net.prg)  (" plus the port name and ")".
    ''' </summary>
    Private Sub Rfsh_Header()
        Dim progarm_name As String = System.IO.Path.GetFileName(GlobalVariables.Prog_File)
        Text = Headertext + "   (" + progarm_name + ")  (" + GlobalVariables.Porta + ")"
    End Sub


    ''' <summary>
    ''' Counts down 10 one-second waits, showing the remaining seconds in Message_Box. It then
    ''' closes the form, which runs Form1_close.
    ''' </summary>
    Private Sub ΕΞΟΔΟΣToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ΕΞΟΔΟΣToolStripMenuItem.Click
        Dim n As Byte = 10
        Message_Box.Visible = True
        SerialPort_Error = 2
        Do While n > 0
            Message_Box.Text = vbCrLf + "ΤΟ ΠΡΟΓΡΑΜΜΑ ΘΑ ΚΛΕΙΣΕΙ ΣΕ:" + vbCrLf + CStr(n) + "  ΔΕΥΤΕΡΟΛΕΠΤΑ"
            wait(1000)
            n -= 1
        Loop
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs on every close path. The settings are saved to Waternet.ini in the current directory
    ''' before the serial port is closed.
    ''' </summary>
    Private Sub Form1_close(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SaveiniFile(My.Computer.FileSystem.CurrentDirectory + "\Waternet.ini")
        CloseComPort()
    End Sub
    ''' <summary>
    ''' Keeps the picture area filling the space right of the text column, with margins of 23 and 70
    ''' pixels. RichTextBox2 stretches down to 42 pixels above the form's bottom edge.
    ''' </summary>
    Private Sub Form1_Resize(ByVal aSender As Object, ByVal anEvent As System.EventArgs) Handles MyBase.Resize
        PictureBox1.Width = Width - Txtsiz - 23
        PictureBox1.Height = Height - 70
        RichTextBox2.Height = Height - RichTextBox2.Location.Y - 42
        Debug.WriteLine(Width & " " & Height)
    End Sub

    ''' <summary>
    ''' These wide limits stay in effect only until Form1_Load sets both limits to the current size.
    ''' </summary>
    Private Sub EnResize()
        MaximumSize = New System.Drawing.Size(2300, 1700)
        MinimumSize = New System.Drawing.Size(800, 600)
        Name = "Form1"
        Text = "Form1"
    End Sub

    ''' <summary>
    ''' Any change to one of the six display checkboxes redraws the whole map.
    ''' </summary>
    Private Sub Do_refresh(sender As Object, e As MouseEventArgs) Handles Show_nodes.MouseClick, Show_net.MouseClick, Show_vanes.MouseClick, Show_info.MouseClick, Show_Lines.MouseClick, Show_next.MouseClick
        Refreshnet()

    End Sub
    ''' <summary>
    ''' Lines drawn through CreateGraphics are not kept by the PictureBox, and a repaint erases
    ''' them. The map is therefore rebuilt from the background up, and the lines are drawn last,
    ''' after short waits.
    ''' </summary>
    Private Sub Refreshnet()
        load_Def_image()

        wait(200)
        Show_nodes_and_vanes()
        If Show_Lines.Checked And Show_vanes.Checked Then
            wait(100)
            Draw_vane_Lines()
        End If
        ' Draw_node_Lines also filters for itself, by Node_show or Show_net.
        If Show_nodes.Checked Then Draw_node_Lines()
    End Sub

#End Region

#Region "Show _Nodes and _Vanes"
    ''' <summary>
    ''' Walks every vane from 1 to Vane_no - 1. It creates a node button or vane label the first
    ''' time one is needed and sets each control's visibility from the Show_* checkboxes.
    ''' </summary>
    Private Sub Show_nodes_and_vanes()
        Dim N As Short
        Dim k As Short
        Dim p As Short
        Dim node_p As Short
        Dim nd As Short

        ' Node 1 always takes default slot 1. Other new nodes take slots 2, 3 and so on, in the
        ' order their vanes are met.
        node_p = 2
        If node_Box(1) Is Nothing Then
            Add_new_node_Box(1, 1)
        End If

        p = 0
        For k = 1 To GlobalVariables.Vane_no - 1
            ' Vnode packs node and slot as node * 10 + slot. For example, 34 gives node 3 and slot 4.
            N = GlobalVariables.vanepar(k).Vnode \ 10
            nd = GlobalVariables.vanepar(k).Vnode Mod 10
            ' A node number outside 1 to Maxnodes - 1 is skipped together with its vane, so that
            ' vane gets no label and no line.
            If N > 0 And N < Maxnodes Then
                If node_Box(N) Is Nothing Then
                    Add_new_node_Box(N, node_p)
                    node_p += 1
                End If

                If Show_nodes.Checked Then
                    node_Box(N).Visible = True
                    If Show_info.Checked Then
                        ' Only nodes above 1 have an info label, hence the N > 1 guards.
                        If N > 1 Then Ninfo(N).Location = New Point(Node_Location(N).X, Node_Location(N).Y + 30)
                        If N > 1 Then Ninfo(N).Visible = True
                    Else
                        If N > 1 Then Ninfo(N).Visible = False
                    End If
                Else
                    node_Box(N).Visible = False
                    If N > 1 Then Ninfo(N).Visible = False
                End If

                ' Slots 5 to 9 never get a vane label. Slot 0 gets one, but it is always hidden.
                ' For example, Vnode 30 gives a hidden label and Vnode 37 gives none.
                If nd < 5 Then
                    If Vane(k) Is Nothing Then
                        Add_new_vane(k, p)
                        p += 1
                    End If
                    If nd = 0 Then
                        Vane(k).Visible = False
                        Vlit(k).Visible = False
                        VDur(k).Visible = False
                        VNxt(k).Visible = False
                    Else
                        If Show_vanes.Checked Then
                            Vane(k).Visible = True
                            If Show_info.Checked Then
                                VDur(k).Location = New Point(Vane(k).Location.X - 5, Vane(k).Location.Y + 25)
                                Vlit(k).Location = New Point(Vane(k).Location.X - 5, Vane(k).Location.Y + 39)
                                VNxt(k).Location = New Point(Vane(k).Location.X - 5, Vane(k).Location.Y + 39 + 14)
                                VDur(k).Visible = True
                                Vlit(k).Visible = True
                                ' The liter label is shown only when the vane's PpLit is not zero.
                                If GlobalVariables.vanepar(k).PpLit = 0 Then
                                    Vlit(k).Visible = False
                                Else
                                    Vlit(k).Visible = True
                                End If
                                If Show_next.Checked Then
                                    ' The master vane never shows a next-run label. When Show_next
                                    ' is checked, its label keeps whatever visibility it had.
                                    If k <> Masterno Then
                                        VNxt(k).Visible = True
                                    End If
                                Else
                                    VNxt(k).Visible = False
                                End If
                            Else
                                Vlit(k).Visible = False
                                VDur(k).Visible = False
                                VNxt(k).Visible = False
                            End If
                        Else
                            Vane(k).Visible = False
                            Vlit(k).Visible = False
                            VDur(k).Visible = False
                            VNxt(k).Visible = False
                        End If
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' A node with no stored position, (0,0), is placed on a diagonal by slot p. For example, p = 3
    ''' gives (15,15). That position is stored in Node_Location, so it is kept for later use.
    ''' </summary>
    Private Sub Add_new_node_Box(n As Integer, p As Integer)
        If Node_Location(n).x = 0 And Node_Location(n).y = 0 Then
            Node_Location(n).x = p * 5
            Node_Location(n).y = p * 5
        End If

        node_Box(n) = New System.Windows.Forms.Button
        node_Box(n).BackColor = System.Drawing.Color.SkyBlue
        ' Node 1 is shown in darker blue than the other nodes.
        If n = 1 Then
            node_Box(n).BackColor = System.Drawing.Color.Blue
        End If
        node_Box(n).FlatStyle = FlatStyle.Popup
        node_Box(n).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        node_Box(n).Margin = New System.Windows.Forms.Padding(0)
        node_Box(n).TabIndex = 1
        node_Box(n).Size = New System.Drawing.Size(29, 29)
        node_Box(n).Location = Node_Location(n)
        node_Box(n).Name = "Node" & CStr(n)
        node_Box(n).Text = CStr(n)
        ' MouseDown fires for both mouse buttons, so Node_Click can tell a right-click from a
        ' left-click.
        AddHandler node_Box(n).MouseDown, AddressOf Node_Click      'MouseEventArgs is not easy at all
        PictureBox1.Controls.Add(node_Box(n))
        ' Node 1 gets no info label; for other nodes it sits 30 pixels below the button.
        If n > 1 Then
            Ninfo(n) = New System.Windows.Forms.Label
            Ninfo(n).BackColor = System.Drawing.Color.White
            Ninfo(n).Location = New Point(Node_Location(n).X, Node_Location(n).Y + 30)
            Ninfo(n).Name = "Ninfo" & CStr(n)
            Ninfo(n).Size = New System.Drawing.Size(29, 13)
            Ninfo(n).TabIndex = 13
            Ninfo(n).Text = "0"
            Ninfo(n).TextAlign = System.Drawing.ContentAlignment.MiddleRight
            PictureBox1.Controls.Add(Ninfo(n))
            Ninfo(n).Visible = True
        End If
        node_Box(n).Visible = True
    End Sub
    Private Sub Add_new_vane(n As Integer, p As Integer)
        Dim box_char_size As Short
        If Short.TryParse(Char_size.Text, box_char_size) = False Then
            box_char_size = 22
        End If

        ' A vane with no stored position gets x = p * 5 and y = 20 + n * 5, which is written back
        ' into vanepar. For example, vane 4 created third (p = 2) lands at (10,40).
        If GlobalVariables.vanepar(n).Location.X = 0 And GlobalVariables.vanepar(n).Location.Y = 0 Then
            GlobalVariables.vanepar(n).Location.X = p * 5
            GlobalVariables.vanepar(n).Location.Y = 20 + n * 5
        End If

        Vane(n) = New Label
        Vane(n).BackColor = System.Drawing.Color.LimeGreen
        Vane(n).BorderStyle = BorderStyle.FixedSingle
        Vane(n).Font = New System.Drawing.Font("Arial Rounded MT Bold", 8, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Vane(n).Location = GlobalVariables.vanepar(n).Location

        Vane(n).TabIndex = 1
        Vane(n).Size = New System.Drawing.Size(24, 24)
        Vane(n).Name = CStr(n)
        Vane(n).Text = CStr(n)
        ' The master vane shows "MV" instead of its number. Vane_Click turns "MV" back into
        ' Masterno.
        If n = Masterno Then
            Vane(n).Text = "MV"
            Vane(n).Size = New System.Drawing.Size(34, 22)
            Vane(n).BackColor = Color.Gold
        End If
        Vane(n).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        AddHandler Vane(n).Click, AddressOf Vane_Click      'MouseEventArgs is not easy at all
        PictureBox1.Controls.Add(Vane(n))

        ' The three info labels are created without a position; Show_nodes_and_vanes places them
        ' under the vane when it shows them.
        Vlit(n) = New System.Windows.Forms.Label
        Vlit(n).BackColor = System.Drawing.Color.White
        Vlit(n).Font = New System.Drawing.Font("Arial", 8.0!)
        Vlit(n).Name = "Vlit" & CStr(n)
        Vlit(n).Size = New System.Drawing.Size(34, 13)
        Vlit(n).TabIndex = 13
        Vlit(n).Text = "0"
        Vlit(n).TextAlign = System.Drawing.ContentAlignment.MiddleRight
        PictureBox1.Controls.Add(Vlit(n))

        VDur(n) = New System.Windows.Forms.Label
        VDur(n).BackColor = System.Drawing.Color.White
        VDur(n).Font = New System.Drawing.Font("Arial", 8.0!)
        VDur(n).Name = "VDur" & CStr(n)
        VDur(n).Size = New System.Drawing.Size(34, 13)
        VDur(n).TabIndex = 13
        VDur(n).Text = "0"
        VDur(n).TextAlign = System.Drawing.ContentAlignment.MiddleRight
        PictureBox1.Controls.Add(VDur(n))

        VNxt(n) = New System.Windows.Forms.Label
        VNxt(n).BackColor = System.Drawing.Color.White
        VNxt(n).Font = New System.Drawing.Font("Lucida Sans Typewriter", 6.7!)
        VNxt(n).Name = "VNxt" & CStr(n)
        VNxt(n).Size = New System.Drawing.Size(34, 24)
        VNxt(n).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        VNxt(n).Visible = False
        PictureBox1.Controls.Add(VNxt(n))

    End Sub
#End Region

#Region "Node handling"
    ''' <summary>
    ''' Takes the node number from the button's text. A right-click only marks the node in
    ''' Node_Rtcrfs. A left-click either marks the node for moving, toggles its links and redraws,
    ''' or opens the humidity panel, depending on the checkboxes.
    ''' </summary>
    Private Sub Node_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs)        'MouseEventArgs is not easy at all
        usednn = CInt(sender.text)
        Dim cord As Point
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Node_Rtcrfs(usednn) = 2
        Else
            If Loc_adj_CheckBox.Checked Then
                node_Box(usednn).BackColor = Color.Yellow
                usedtype = 1
                Exit Sub
            End If
            If Set_Hum_Sensor.CheckState = CheckState.Unchecked Then
                If Node_show(usednn) = 1 Then
                    Node_show(usednn) = 0
                Else
                    Node_show(usednn) = 1
                End If
                Refreshnet()
            Else
                Hum_Set_Panel.Visible = True
                ' Keeps the panel inside the picture area: it is aligned with the bottom edge if
                ' it would run past it. Horizontally it goes 30 pixels right of the node, or 4
                ' pixels left of it if there is no room. For example, with the area at X = 394 and
                ' 800 wide, a node at X = 700 and a panel 150 wide gives 700 + 28 + 150 = 878,
                ' which is not below 800, so X = 394 + 700 - 150 - 4 = 940.
                If node_Box(usednn).Location.Y + Hum_Set_Panel.Height > PictureBox1.Height Then
                    cord.Y = PictureBox1.Location.Y + PictureBox1.Height - Hum_Set_Panel.Height
                Else
                    cord.Y = PictureBox1.Location.Y + node_Box(usednn).Location.Y + 1
                End If
                If node_Box(usednn).Location.X + 28 + Hum_Set_Panel.Width < PictureBox1.Width Then
                    cord.X = PictureBox1.Location.X + node_Box(usednn).Location.X + 30
                Else
                    cord.X = PictureBox1.Location.X + node_Box(usednn).Location.X - Hum_Set_Panel.Width - 4
                End If
                Hum_Set_Panel.Location = cord

            End If
        End If

    End Sub
    Private Sub Hum_panel_exit_Click(sender As Object, e As EventArgs) Handles Hum_exit.Click
        Hum_Set_Panel.Visible = False
    End Sub
    Private Sub Hum_100_Click(sender As Object, e As EventArgs) Handles Hum_H.Click
        Set_Hum_value(4, "100")
    End Sub
    Private Sub Hum_00_Click(sender As Object, e As EventArgs) Handles Hum_L.Click
        Set_Hum_value(5, "0")
    End Sub
    ''' <summary>
    ''' "MV" is mapped back to Masterno, so both Vane(X) and usednn use the master vane's real
    ''' number.
    ''' </summary>
    Private Sub Vane_Click(sender As Object, e As MouseEventArgs) 'MouseEventArgs is not easy at all
        Dim X As String
        X = sender.text
        If X = "MV" Then
            X = Masterno
        End If
        If sender.text = "MV" Then
            usednn = Masterno   '  7/12/2018 
        Else
            usednn = sender.text
        End If
        Dim cord As Point
        ' A right-click opens the control panel beside the vane, using the same left/right rule as
        ' the humidity panel, but with no bottom limit. A left-click closes the panel, and in
        ' location-adjust mode it highlights the vane.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Vane_control_Panel.Visible = True


            cord.Y = PictureBox1.Location.Y + Vane(X).Location.Y + 1
            If Vane(X).Location.X + 28 + Vane_control_Panel.Width < PictureBox1.Width Then
                cord.X = PictureBox1.Location.X + Vane(X).Location.X + 30
            Else
                cord.X = PictureBox1.Location.X + Vane(X).Location.X - Vane_control_Panel.Width - 4
            End If
            Vane_control_Panel.Location = cord
            usedtype = 2
            Debug.WriteLine("sender  " & usednn)

        Else
            Vane_control_Panel.Visible = False
            usednn = X
            If Loc_adj_CheckBox.Checked Then
                Vane(usednn).BackColor = Color.Yellow
                usedtype = 2
            End If
        End If

    End Sub
    ''' <summary>
    ''' Acts on the vane from the most recent right-click.
    ''' </summary>
    Private Sub VCP_Vave_off_Click(sender As Object, e As EventArgs) Handles VCP_Vave_off.Click
        Turn_off_Vane(usednn)

        Vane_control_Panel.Visible = False
    End Sub
    Private Sub VCP_Vave_on_Click(sender As Object, e As EventArgs) Handles VCP_Vave_on.Click
        Dim mtm As Short
        ' On-times from 1 to 19 are raised to 20, for example 5 becomes 20. Zero and negative
        ' values pass through unchanged. Text that is not a number sends nothing and leaves the
        ' panel open.
        If Short.TryParse(VCP_Vave_on_time.Text, mtm) = False Then Return
        If mtm > 0 And mtm < 20 Then
            mtm = 20
            VCP_Vave_on_time.Text = 20
        End If
        Turn_on_Vane(usednn, mtm)

        Vane_control_Panel.Visible = False
    End Sub
    Private Sub VCP_Vave_List_Click(sender As Object, e As EventArgs) Handles VCP_Vave_List.Click
        List_Vanelog(usednn)
        Vane_control_Panel.Visible = False
    End Sub
    ''' <summary>
    ''' Rebuilds the node-to-vane table from each vane's Vnode, using node = Vnode \ 10 and slot =
    ''' Vnode Mod 10.
    ''' </summary>
    Private Sub nodes_Vane_update()                        ' το μόνο που αποθηκευουμε είναι  βάνας no
        Dim vn As Short
        Dim nd As Short
        Dim Vnod As Short
        Dim node As Short


        ' Only slots 1 to 4 are cleared. Slots 0 and 5 to 9 keep earlier values.
        For node = 1 To Maxnodes
            Node_vane(node, 1) = 0
            Node_vane(node, 2) = 0
            Node_vane(node, 3) = 0
            Node_vane(node, 4) = 0
        Next

        For vn = 1 To GlobalVariables.Vane_no - 1

            Vnod = GlobalVariables.vanepar(vn).Vnode             ' assume 1-91, ie 1-(9) Vanes and Node state at position 1 i.e N7
            nd = Vnod Mod 10
            node = Vnod \ 10
            ' When two vanes share a Vnode, the higher-numbered one wins. For example, vanes 3 and
            ' 8 both at 21 leave Node_vane(2,1) = 8.
            Node_vane(node, nd) = vn
        Next
    End Sub

#End Region

#Region "Draw node_lines and vane_lines"
    ' we need two trings for the vanes and nodes because the vanes = lit are isolated
    Private Sub Draw_vane_Lines()

        ' Draws one line from the centre of each visible vane label (24 pixel box, +12) to its
        ' node button (+15). Hidden vanes, including slot-0 vanes, get no line.
        g = PictureBox1.CreateGraphics()
        Dim linePen = New Pen(Color.Yellow, 2)         ' κανει ότι θελει
        Dim k As Short
        Dim n As Short
        For k = 1 To GlobalVariables.Vane_no - 1
            If Vane(k) IsNot Nothing Then
                If Vane(k).Visible Then
                    p1 = Vane(k).Location
                    n = GlobalVariables.vanepar(k).Vnode \ 10
                    If n > 0 And n < Maxnodes Then
                        If node_Box(n) IsNot Nothing Then
                            p2 = node_Box(n).Location
                            p2.X = p2.X + 15
                            p2.Y = p2.Y + 15
                            p1.X = p1.X + 12
                            p1.Y = p1.Y + 12
                            g.DrawLine(linePen, p1, p2)
                        End If
                    End If
                End If
            End If
        Next
        linePen.Dispose()
        g.Dispose()

    End Sub
    ''' <summary>
    ''' Draws a line from each node to each listed neighbour, colored by the matching Node_rs value.
    ''' An open arrowhead cap marks the direction toward the neighbour.
    ''' </summary>
    Private Sub Draw_node_Lines()
        Dim ic As Byte
        Dim x As Byte
        Dim y As Byte
        Dim rssi As Byte
        Dim links As Byte
        g = PictureBox1.CreateGraphics()
        g.SmoothingMode = SmoothingMode.AntiAlias
        Dim pth = New GraphicsPath()
        pth.AddLine(New Point(0, -20), New Point(2, -26))
        pth.AddLine(New Point(0, -20), New Point(-2, -26))
        Dim capCustom = New CustomLineCap(Nothing, pth)
        Dim linePen = New Pen(Color.White, 2)           ' κανει ότι θελει
        linePen.CustomEndCap = capCustom
        links = 0
        For x = 1 To Maxnodes
            If Node_show(x) = 1 Or Show_net.Checked Then
                If node_Box(x) IsNot Nothing Then
                    p1 = node_Box(x).Location
                    ' The start offset (+5) and end offset (+25) differ, so the x→y and y→x links
                    ' of one pair are drawn as two separate lines.
                    p1.X = p1.X + 5
                    p1.Y = p1.Y + 5
                    For ic = 0 To 12
                        y = Node_nb(x, ic)
                        ' A neighbour entry of 0, Maxnodes or more, or a node without a button is
                        ' skipped.
                        If y < Maxnodes Then
                            If y > 0 And y < Maxnodes And node_Box(y) IsNot Nothing Then        ' Center for the next line
                                p2 = node_Box(y).Location
                                p2.X = p2.X + 25
                                p2.Y = p2.Y + 25
                                rssi = Node_rs(x, ic)

                                ' Color bands for the value, for example 45 gives Yellow. Values
                                ' above 120 match no case and keep the previous line's color,
                                ' which is white for the first line.
                                Select Case rssi
                                    Case 0 To 30
                                        linePen.Color = Color.Cyan
                                    Case 31 To 40
                                        linePen.Color = Color.LawnGreen
                                    Case 41 To 50
                                        linePen.Color = Color.Yellow
                                    Case 51 To 60
                                        linePen.Color = Color.Orange
                                    Case 61 To 70
                                        linePen.Color = Color.Red
                                    Case 71 To 80
                                        linePen.Color = Color.Magenta
                                    Case 81 To 90
                                        linePen.Color = Color.Blue
                                    Case 91 To 100
                                        linePen.Color = Color.Maroon
                                    Case 101 To 120
                                        linePen.Color = Color.Black
                                End Select

                                g.DrawLine(linePen, p1, p2)
                                links = 1
                            End If
                        End If
                    Next
                End If
            End If
        Next
        linePen.Dispose()
        capCustom.Dispose()
        pth.Dispose()
        g.Dispose()
        ' The color legend is shown only when at least one link line was drawn.
        If links = 0 Then
            ColorPanel.Visible = False
        Else
            ColorPanel.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The chosen JPG path is stored in GlobalVariables.picturefile, so load_Def_image loads it
    ''' again on every Refreshnet.
    ''' </summary>
    Private Sub load_image()
        Dim Vfile As New OpenFileDialog
        Dim V As Bitmap

        Vfile.Filter = " (*.jpg)|*.JPG"
        If Vfile.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Vfile.FileName <> "" Then
                GlobalVariables.picturefile = Vfile.FileName
                ' Read from a copy in memory, so the file is not kept locked.
                V = New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(Vfile.FileName)))
                ' The old image is disposed before it is replaced, so its memory is released.
                If PictureBox1.BackgroundImage IsNot Nothing Then PictureBox1.BackgroundImage.Dispose()
                PictureBox1.BackgroundImage = V
            End If
            If Vfile.FileName <> "" Then
                FileClose(1)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Does nothing when no picture file is set. Any read or decode error is ignored and the
    ''' previous background stays.
    ''' </summary>
    Private Sub load_Def_image()
        Dim Vbit As Bitmap

        If GlobalVariables.picturefile IsNot Nothing Then
            Try
                Vbit = New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(GlobalVariables.picturefile)))
                If PictureBox1.BackgroundImage IsNot Nothing Then PictureBox1.BackgroundImage.Dispose()
                PictureBox1.BackgroundImage = Vbit
            Catch ex As Exception
            End Try
        End If

    End Sub
#End Region

#End Region

End Class
