' Builds command frames in the shared TXbuff array and either writes them to SerialPort1 at once
' or only stores their length in Send_TXbuf_RFS for sending elsewhere. Frames for vane parameters,
' vane on/off steps and the network check follow the same order of steps: clear or refill TXbuff,
' set the header bytes, then send or flag. Sent and received bytes are echoed as hex to rich text
' boxes, but the RichTextBox2 echo happens only in test mode. The rest of the code lays out rows
' of read-only boxes on the send panel, saves and reloads the program file of "Prog" and "Group"
' lines, and packs option checkboxes into the bits of Options_val.
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes a 26-byte frame: a 6-byte header, then four 5-byte vane records at offsets 6, 11, 16
    ''' and 21. The last record ends at byte 25. Node_vane(node, 1..4) picks the vanepar entries
    ''' that fill them. Bytes 26 to 30 are cleared too, so nothing from an earlier frame is left in
    ''' the buffer.
    ''' </summary>
    Private Sub Send_Vane_param(ByVal node As Byte)
        Dim bufIdx As Int16
        For bufIdx = 0 To 30
            TXbuff(bufIdx) = 0
        Next
        TXbuff(0) = 3
        TXbuff(1) = 24
        TXbuff(2) = 0
        TXbuff(3) = node
        TXbuff(4) = 2
        TXbuff(5) = 2
        Vane_par_to_txbuf(Node_vane(node, 1), 6)
        Vane_par_to_txbuf(Node_vane(node, 2), 11)
        Vane_par_to_txbuf(Node_vane(node, 3), 16)
        Vane_par_to_txbuf(Node_vane(node, 4), 21)

        ' The frame is written first and echoed after. Rtb2_TXbuff prints nothing unless test mode
        ' is on.
        sent_TXbuff(26)
        Rtb2_TXbuff(26)
    End Sub
    ''' <summary>
    ''' Record layout: pos+1, +2 and +3 hold the low bytes of Minflow, Maxflow and PpLit, and pos+4
    ''' holds half of Ch_Delay. pos+0 collects the high bits: Minflow bits 8-9 go to bits 0-1,
    ''' Maxflow bits 8-9 to bits 2-3, and PpLit bits 8-11 to bits 4-7. Example: Minflow 300
    ''' (&amp;H12C), Maxflow 0 and PpLit &amp;H250 give low bytes &amp;H2C, &amp;HF4 and &amp;H50.
    ''' Maxflow 0 becomes 500 (&amp;H1F4). The high byte is 1 + 4 + &amp;H20 = &amp;H25.
    ''' </summary>
    Private Sub Vane_par_to_txbuf(ByVal vaneNo As Byte, ByVal pos As Byte)
        Dim Ival, highbits As Int16

        ' The Double result is rounded into the Int16, and only its low byte is kept, so a halved
        ' delay above 255 wraps. For example, Ch_Delay 7 gives 3.5, which rounds to 4.
        Ival = vanepar(vaneNo).Ch_Delay / 2.0
        TXbuff(pos + 4) = Ival And &HFF

        Ival = vanepar(vaneNo).Minflow

        TXbuff(pos + 1) = Ival And &HFF
        highbits = (Ival And &H300) / &H100
        Ival = vanepar(vaneNo).Maxflow
        ' A zero Maxflow is encoded as 500. Minflow gets no such default.
        If Ival = 0 Then Ival = 500
        TXbuff(pos + 2) = Ival And &HFF
        highbits = highbits + (Ival And &H300) / &H40
        Ival = vanepar(vaneNo).PpLit 'PpLit
        TXbuff(pos + 3) = Ival And &HFF
        highbits = highbits + (Ival And &HF00) / &H10
        ' Even at its largest, 3 + 12 + 240 = 255, so the byte conversion cannot overflow.
        TXbuff(pos + 0) = CByte(highbits)
    End Sub
    Private Sub Send_exit_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Send_exit_Button.Click
        Send_exit()
    End Sub
    ''' <summary>
    ''' Besides closing the send panel, this bumps Prog_timout and returns Send_mode to 0.
    ''' </summary>
    Private Sub Send_exit()
        Prog_timout += 1
        Send_mode = 0
        Send_progarm_panel.Visible = False
        remove_Node_boxes()
    End Sub
    ''' <summary>
    ''' The boxes are only taken off the panel. The arrays keep their references, and
    ''' Create_Node_row replaces them on the next layout.
    ''' </summary>
    Public Sub remove_Node_boxes()
        Dim Node As Byte
        For Node = 0 To Maxnodes
            If boxA(Node) IsNot Nothing Then Send_progarm_panel.Controls.Remove(boxA(Node))
            If boxB(Node) IsNot Nothing Then Send_progarm_panel.Controls.Remove(boxB(Node))
            If boxC(Node) IsNot Nothing Then Send_progarm_panel.Controls.Remove(boxC(Node))
            If boxD(Node) IsNot Nothing Then Send_progarm_panel.Controls.Remove(boxD(Node))

        Next
    End Sub
    ''' <summary>
    ''' Adds one row of three or four read-only "-" boxes for a node at y = 28 + row * 23. The boxes
    ''' start at x = 5, 53, 101 and 149. Every call resizes the title, moves the exit button and
    ''' resizes the panel from this row, so rows should be created in increasing row order. Example:
    ''' row 2 with 4 columns gives yy = 74 and a last box at x 149. The panel becomes 209 wide and
    ''' 144 high, and the button sits at (129, 104).
    ''' </summary>
    Public Sub Create_Node_row(ByVal Node As Byte, ByVal row As Byte, ByVal collumn As Byte)

        Dim boxH As Integer = 45  'width of textboxes 45
        Dim boxV As Integer = 23  'height of text boxes
        Dim xx, xstart As Integer
        Dim yy, Ystart As Integer

        xstart = 5
        Ystart = 5 + boxV
        xx = xstart
        yy = Ystart + row * boxV

        Send_panel_title.Location = New System.Drawing.Point(5, 5)
        ' The title spans every column plus the 3-pixel gaps between them: 45 * 4 + 9 = 189 for
        ' four columns.
        Send_panel_title.Size = New System.Drawing.Size(boxH * collumn + 3 * (collumn - 1), 20)

        boxA(Node) = New TextBox 'textbox
        boxA(Node).Size = New Size(boxH, 20)
        boxA(Node).Location = New System.Drawing.Point(xx, yy)
        ' Box names carry the row number, not the node number.
        boxA(Node).Name = "A" & row
        boxA(Node).TextAlign = HorizontalAlignment.Right
        boxA(Node).Text = "-"
        boxA(Node).ReadOnly = True
        boxA(Node).BackColor = Color.White
        Send_progarm_panel.Controls.Add(boxA(Node))
        boxA(Node).Visible = True

        xx = xx + boxH + 3 'x spacing
        boxB(Node) = New TextBox  'boxB
        boxB(Node).Size = New Size(boxH, 20)
        boxB(Node).Location = New System.Drawing.Point(xx + 0, yy)
        boxB(Node).Name = "B" & row
        boxB(Node).TextAlign = HorizontalAlignment.Right
        boxB(Node).Text = "-"
        boxB(Node).ReadOnly = True
        boxB(Node).BackColor = Color.White
        Send_progarm_panel.Controls.Add(boxB(Node))

        xx = xx + boxH + 3 'x spacing
        boxC(Node) = New TextBox 'boxC
        boxC(Node).Size = New Size(boxH, 20)
        boxC(Node).Location = New System.Drawing.Point(xx + 0, yy)
        boxC(Node).Name = "C" & row
        boxC(Node).TextAlign = HorizontalAlignment.Right
        boxC(Node).Text = "-"
        boxC(Node).ReadOnly = True
        boxC(Node).BackColor = Color.White
        Send_progarm_panel.Controls.Add(boxC(Node))

        ' With three columns box D is not created and boxD(Node) keeps whatever it held before.
        ' The button and panel size then follow box C's x.
        If collumn = 3 Then GoTo L3

        xx = xx + boxH + 3 'x spacing
        boxD(Node) = New TextBox 'boxD
        boxD(Node).Size = New Size(boxH, 20)
        boxD(Node).Location = New System.Drawing.Point(xx + 0, yy)
        boxD(Node).Name = "D" & row
        boxD(Node).TextAlign = HorizontalAlignment.Right
        boxD(Node).Text = "-"
        boxD(Node).ReadOnly = True
        boxD(Node).BackColor = Color.White
        Send_progarm_panel.Controls.Add(boxD(Node))

L3:

        Send_exit_Button.Location = New System.Drawing.Point(xx - 20, yy + 30)

        Send_progarm_panel.Height = yy + 70
        Send_progarm_panel.Width = xx + 60

    End Sub
    ''' <summary>
    ''' Vnode packs node and slot as node * 10 + slot, so Vnode 47 means node 4, slot 7. Byte 6 = 2
    ''' marks this as the turn-on step, against 3 in Turn_off_Vane. Nothing is written to the port
    ''' here; only the frame length is stored in Send_TXbuf_RFS.
    ''' </summary>
    Private Sub Turn_on_Vane(ByVal Vn As Int16, ByVal D As Int16)
        Dim node As Byte
        Dim slot As Byte

        Dim bufIdx As Integer
        For bufIdx = 0 To 30
            TXbuff(bufIdx) = 0
        Next

        ' The halved delay is rounded into the Int16. D = 600 becomes 300 (&H12C), so byte 8 is
        ' &H2C and byte 9 is 1.
        D = D / 2.0
        node = vanepar(Vn).Vnode \ 10
        ' slot is the units digit of Vnode.
        slot = vanepar(Vn).Vnode Mod 10


        TXbuff(0) = 3         'CMD_SEND_VANE
        TXbuff(1) = 24      'TXbuf_len
        TXbuff(2) = 0        'TX or RX
        TXbuff(3) = node        'node
        TXbuff(4) = 2        'PROGRAM
        TXbuff(5) = 3        'STEP
        TXbuff(6) = 2
        TXbuff(7) = slot      'VANE
        TXbuff(8) = D And 255       'delay
        TXbuff(9) = (D And &HFF00) / 256 'delay

        Send_TXbuf_RFS = 26
    End Sub
    ''' <summary>
    ''' Same frame as Turn_on_Vane, except that byte 6 is 3 and the delay bytes stay zero from the
    ''' clearing loop.
    ''' </summary>
    Private Sub Turn_off_Vane(ByVal Vn As Int16)
        Dim node As Byte
        Dim slot As Byte
        Dim bufIdx As Integer
        For bufIdx = 0 To 30
            TXbuff(bufIdx) = 0
        Next
        node = vanepar(Vn).Vnode \ 10
        slot = vanepar(Vn).Vnode Mod 10
        TXbuff(0) = 3         'CMD_SEND_VANE
        TXbuff(1) = 24      'TXbuf_len
        TXbuff(2) = 0        'TX or RX
        TXbuff(3) = node        'node
        TXbuff(4) = 2        'PROGRAM
        TXbuff(5) = 3        'STEP
        TXbuff(6) = 3
        TXbuff(7) = slot      'VANE

        Send_TXbuf_RFS = 26
    End Sub
    ''' <summary>
    ''' The ini file is written here every time, in addition to the conditional save inside Opendbt.
    ''' </summary>
    Private Sub Set_Nodes_Vanes_MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Set_Nodes_Vanes_MenuItem.Click
        Opendbt()
        SaveiniFile(My.Computer.FileSystem.CurrentDirectory & "\Waternet.ini")
    End Sub
    Private Sub RS232_SETUP(ByVal sender As Object, ByVal e As System.EventArgs) Handles Set_Com_Port.Click
        Dim buddy_form As New ComPort()
        buddy_form.ShowDialog()
        ' The COM port is reopened only when the dialog leaves Form_ret_value at 0.
        If Form_ret_value = 0 Then OpenComPort()
    End Sub
    Private Sub LoadImageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadImageToolStripMenuItem.Click
        load_image()
    End Sub
    Private Sub Refresh_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Programm_RichTextBox.Visible = False
        Refreshnet()
    End Sub
    Private Sub Net_test_MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Net_test_MenuItem.Click
        Programm_RichTextBox.Visible = False
        Sub_panels_off()
        Net_Panel.Location = New System.Drawing.Point(4, 27)
        Net_Panel.Visible = True
        Show_net.Checked = True
        Show_nodes.Checked = True
        Refreshnet()
    End Sub
    Private Sub NetExitButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NetExitButton.Click
        'stop test operation

        Normal_Panel.Visible = True
        Net_Panel.Visible = False
        Set_Hum_Sensor.CheckState = CheckState.Unchecked
        Refreshnet()
        ' The six bytes are 0A 04 FF FF 20 00, the same frame as Stop_Check. Start_Check differs
        ' only in its last byte, 01. str2buffer fills TXbuff from index 0, and the matching length
        ' 6 is then flagged.
        str2buffer("0A 04 ff ff 20 00")
        Send_TXbuf_RFS = 6

    End Sub
    Private Sub ClearButtonNet_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RichTextBox2.Text = ""
    End Sub
    Private Sub Start_Check_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Start_Check_net.Click
        str2buffer("0A 04 ff ff 20 01")
        Send_TXbuf_RFS = 6
    End Sub
    Private Sub Clear_net_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Clear_net.Click
        Dim node As Byte
        Dim item As Byte
        ' Clears items 0 to 12 for nodes 1 to Maxnodes. Only nodes from 2 upward have their box
        ' recoloured.
        For node = 1 To Maxnodes
            For item = 0 To 12
                Node_nb(node, item) = 0
            Next
            If node > 1 And node_Box(node) IsNot Nothing Then node_Box(node).BackColor = Color.SkyBlue
        Next
        Refreshnet()
    End Sub

    Private Sub Stop_Check_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Stop_Check_net.Click
        str2buffer("0A 04 ff ff 20 00")
        Send_TXbuf_RFS = 6
    End Sub
    Private Sub Button_clear(ByVal sender As Object, ByVal e As System.EventArgs) Handles Clear_button.Click
        Test_Panel_RichTextBox.Text = ""
    End Sub
    ''' <summary>
    ''' Removes spaces, pads an odd length with a leading "0", and parses each pair of hex digits
    ''' into TXbuff starting at index 0. It returns the byte count, which is also left in TXlen.
    ''' Example: "0A 04 ff ff 20 01" becomes "0A04ffff2001", giving 6 bytes: 10, 4, 255, 255, 32, 1.
    ''' A pair that is not hex makes Convert.ToByte throw.
    ''' </summary>
    Function str2buffer(ByVal Hexstr As String) As Int16
        Hexstr = Replace(Hexstr, " ", "")

        If Len(Hexstr) Mod 2 = 1 Then Hexstr = "0" & Hexstr
        TXlen = 0
        For j As Integer = 0 To Hexstr.Length - 1 Step 2

            TXbuff(TXlen) = Convert.ToByte(FormatHex(Hexstr).Substring(j, 2), 16)
            TXlen += 1
        Next
        Debug.WriteLine(Hexstr)
        Debug.WriteLine("TXbuff(0)=" & CStr(TXbuff(0)) & "TXbuff(1)=" & CStr(TXbuff(1)))

        str2buffer = TXlen

    End Function

    ''' <summary>
    ''' Strips "&amp;h" or "&amp;H" and pads to an even length, so "A" becomes "0A".
    ''' </summary>
    Public Function FormatHex(ByVal Hex As String) As String
        Hex = Replace(Hex, "&h", "")
        Hex = Replace(Hex, "&H", "")
        If Len(Hex) Mod 2 = 1 Then Hex = "0" & Hex
        FormatHex = Hex
    End Function

    ''' <summary>
    ''' After the first failed write sets SerialPort_Error to 1, nothing in this method writes
    ''' again. Each later call only appends the two warning lines, since nothing here clears the
    ''' flag. Last_send_timeout is reset after every attempt, including a failed one.
    ''' </summary>
    Private Sub sent_TXbuff(ByVal len As Byte)

        length = len
        If SerialPort_Error = 0 Then

            Try
                SerialPort1.Write(TXbuff, 0, length)

            Catch ex As Exception
                SerialPort_Error = 1
                MessageBox.Show("Ελεγξε-συνδεσε το USB και ξαναξεκινα το προγρραμμα ", "ΠΡΟΒΛΗΜΑ ΣΤΗΝ ΣΕΙΡΙΑΚΗ ΘΥΡΑ")

            End Try
            Last_send_timeout = 0

        End If

        If SerialPort_Error = 1 Then

            RichTextBox2.AppendText("ΠΡΟΒΛΗΜΑ ΣΤΗΝ ΣΕΙΡΙΑΚΗ ΘΥΡΑ " & vbCrLf)
            RichTextBox2.AppendText("Ελεγξε-επανασυνδεσε το USB και ξαναξεκινα το προγραμμα " & vbCrLf)
            RichTextBox2.ScrollToCaret()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Same as sent_TXbuff but writes TXbuff2 and leaves Last_send_timeout alone.
    ''' </summary>
    Private Sub sent_TXbuff2(ByVal len As Byte)

        length = len
        If SerialPort_Error = 0 Then

            Try
                SerialPort1.Write(TXbuff2, 0, length)

            Catch ex As Exception
                SerialPort_Error = 1
                MessageBox.Show("Ελεγξε-συνδεσε το USB και ξαναξεκινα το προγρραμμα ", "ΠΡΟΒΛΗΜΑ ΣΤΗΝ ΣΕΙΡΙΑΚΗ ΘΥΡΑ")

            End Try

        End If

        If SerialPort_Error = 1 Then

            RichTextBox2.AppendText("ΠΡΟΒΛΗΜΑ ΣΤΗΝ ΣΕΙΡΙΑΚΗ ΘΥΡΑ " & vbCrLf)
            RichTextBox2.AppendText("Ελεγξε-επανασυνδεσε το USB και ξαναξεκινα το προγραμμα " & vbCrLf)
            RichTextBox2.ScrollToCaret()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Sends text only while no serial error is flagged. Unlike sent_TXbuff, it checks IsOpen and
    ''' has no exception handling.
    ''' </summary>
    Public Sub tocomport(ByVal str2send As String)

        If SerialPort_Error = 0 Then
            If SerialPort1.IsOpen Then
                SerialPort1.Write(str2send)
            Else
                MsgBox("COM PORT IS CLOSED", vbCritical, " ")
            End If
        End If
    End Sub
    Private Sub Disp_TXbuff(ByVal len As Byte)
        Dim k As Int16
        Dim th As String
        length = len
        Test_Panel_RichTextBox.SelectionColor = Color.Blue
        For k = 0 To length - 1
            th = TXbuff(k).ToString("X")
            ' Pads to two hex digits, so 10 prints as "0A".
            If th.Length = 1 Then th = "0" + th
            Test_Panel_RichTextBox.AppendText(th & " ")
        Next
        Test_Panel_RichTextBox.AppendText(vbCrLf)        'ADDS NEW LINE
        Test_Panel_RichTextBox.ScrollToCaret()           'scrolls to last part
    End Sub
    ''' <summary>
    ''' The echo runs only in test mode. Sent bytes are blue here and received bytes are red in
    ''' Rtb2_RXbuff.
    ''' </summary>
    Private Sub Rtb2_TXbuff(ByVal len As Byte)
        Dim k As Int16
        Dim th As String
        If Test_Mode_CheckBox.Checked = False Then Exit Sub
        RichTextBox2.SelectionColor = Color.Blue
        RichTextBox2.SelectionFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)

        For k = 0 To len - 1
            th = TXbuff(k).ToString("X")
            If th.Length = 1 Then th = "0" + th
            RichTextBox2.AppendText(th & " ")
        Next
        RichTextBox2.AppendText(vbCrLf)        'ADDS NEW LINE
        RichTextBox2.ScrollToCaret()           'scrolls to last part
    End Sub
    Private Sub Rtb2_RXbuff(ByVal len As Byte)
        Dim k As Int16
        Dim th As String
        If Test_Mode_CheckBox.Checked = False Then Exit Sub
        ' At most 99 received bytes are echoed.
        If len > 99 Then len = 99
        RichTextBox2.SelectionColor = Color.Red
        RichTextBox2.SelectionFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)

        For k = 0 To len - 1
            th = RXbuff(k).ToString("X")
            If th.Length = 1 Then th = "0" + th
            RichTextBox2.AppendText(th & " ")
        Next
        RichTextBox2.AppendText(vbCrLf)        'ADDS NEW LINE
        RichTextBox2.ScrollToCaret()           'scrolls to last part
    End Sub
    Private Sub Test_text(ByVal str As String)
        If Test_Mode_CheckBox.Checked Then RichTextBox2.AppendText(str)
    End Sub
    ''' <summary>
    ''' The length comes from the frame's own length byte plus 5, so TXbuff(1) = 24 gives 29 bytes.
    ''' It polls CtsHolding for up to 1000 ms and writes once CTS is seen. On timeout nothing is
    ''' sent and no message is shown. SerialPort_Error is not consulted.
    ''' </summary>
    Private Sub sent_TXbuff_CTS()   '----------------------------------------------
        'check for CTS if no CTS for 1000 millisecond doesn't send
        If SerialPort1.IsOpen Then
            Dim TN As New System.Diagnostics.Stopwatch
            length = TXbuff(1) + 5
            TN.Start()
            Do While TN.ElapsedMilliseconds < 1000
                If (SerialPort1.CtsHolding) Then
                    SerialPort1.Write(TXbuff, 0, length)
                    Exit Sub
                End If

            Loop
            TN.Stop()

        Else
            RichTextBox2.SelectionColor = Color.Red
            RichTextBox2.AppendText("COM PORT IS CLOSED" & vbCrLf)
            RichTextBox2.SelectionColor = Color.Black
        End If
    End Sub
    ''' <summary>
    ''' Left click with Loc_adj_CheckBox checked moves the selected control, usednn, so its corner
    ''' sits 14 pixels (node box, usedtype 1) or 12 pixels (vane) up-left of the click. Only a node
    ''' position is also stored in Node_Location. usednn is then set to 0, so each selection moves
    ''' once. Right click refreshes and hides the program text.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick

        PictureBox1.Focus()
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            xpos1 = e.X
            Debug.WriteLine(e.Button)

            If usednn > 0 And Loc_adj_CheckBox.Checked Then

                If usedtype = 1 Then
                    Loc.X = e.X - 14
                    Loc.Y = e.Y - 14
                    node_Box(usednn).BackColor = Color.SkyBlue
                    node_Box(usednn).Location = Loc
                    Node_Location(usednn) = Loc
                Else
                    Loc.X = e.X - 12
                    Loc.Y = e.Y - 12
                    Vane(usednn).BackColor = Color.Lime
                    Vane(usednn).Location = Loc
                End If
                usednn = 0
            End If
        End If
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Refreshnet()
            Programm_RichTextBox.Visible = False
        End If
    End Sub
    Private Sub pictureBox1mpos(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Mposx = e.X
        Mposy = e.Y
    End Sub
    Private Sub PictureBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseUp
    End Sub

    ''' <summary>
    ''' Only when Form4 leaves SaveRFS set does this save the program, rebuild the exec list and
    ''' node steps, and clear the flag again.
    ''' </summary>
    Private Sub Opendb()

        Dim p4 As New Form4()
        p4.ShowDialog()
        If SaveRFS Then       'form4 returns SaveRFS =1 program ready
            Saveprogram(Prog_File)
            Make_exelist()
            Update_node_progsteps()
            SaveRFS = False
            MessageBox.Show("Το πρόγραμμα " & Prog_File & " αποθηκεύτηκε." & vbCrLf & "Πρέπει να γίνει  'ΑΠΟΣΤΟΛΗ ΕΚΤΕΛΕΣΙΜΟΥ'" & vbCrLf & "Για να ενεργοποιηθεί.")
        End If

    End Sub
    Private Sub Opendbt()
        Dim p5 As New formT()
        p5.ShowDialog()
        Show_nodes_and_vanes()
        nodes_Vane_update()
        If SaveRFS Then SaveiniFile(My.Computer.FileSystem.CurrentDirectory & "\Waternet.ini")

    End Sub

    ''' <summary>
    ''' Writes one line per Wprograms entry, such as "Prog = 5  G 2  T 06:30  D 50  E 1  W 1". It
    ''' then writes a line for each group 0 to Group_no whose Vstring is not empty, such as "Group =
    ''' 005 M=001 P=050 S=...". Loadprogram reads these back by fixed character offsets after each
    ''' key letter, so the spacing here must match it.
    ''' </summary>
    Sub Saveprogram(ByVal pathFile As String)   'save to dbm
        Try

            Dim outFile As New System.IO.StreamWriter(pathFile)
            Dim i As Int16
            Dim sgroup As String

            For i = 0 To Wprograms.Count - 1
                outFile.Write("Prog = " & Wprograms.Item(i).progno.ToString)
                outFile.Write("  G " & Wprograms.Item(i).Ugroup.ToString)
                outFile.Write("  T " & Wprograms.Item(i).time.ToString("HH:mm"))
                outFile.Write("  D " & Wprograms.Item(i).Dperc.ToString)
                outFile.Write("  E " & Wprograms.Item(i).Every.ToString)
                outFile.Write("  W " & Wprograms.Item(i).Day.ToString)
                outFile.Write("    " & vbCrLf)
            Next
            For i = 0 To Group_no
                If Not (Grouppar(i).Vstring = "") Then
                    sgroup = "Group = " + Format(i, "000")
                    sgroup = sgroup + " M=" + Format(Grouppar(i).Multi, "000")
                    sgroup = sgroup + " P=" + Format(Grouppar(i).Vperc, "000")
                    sgroup = sgroup + " S=" + Grouppar(i).Vstring
                    outFile.Write(sgroup & vbCrLf)
                End If
            Next


            outFile.Close()
        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Replaces Wprograms and resets Multi and Vstring for groups 0 to 99; Vperc is not reset. Key
    ''' letters are found by case-sensitive IndexOf of their first occurrence. This works because
    ''' "Prog" holds no capital G, D, E or W, and "Group" holds no capital M, P or S. Any error
    ''' aborts the rest of the file, closes file 1 and shows the message.
    ''' </summary>
    Private Sub Loadprogram(ByVal path As String)  ' load from dbm
        Dim progstr As String
        Dim Wprogramm1 As Wprogramm
        Dim key, ppp, ggg, ttt, ddd, eee, www As String

        Dim pos As Int32
        Dim lens As Integer
        Dim y As Int16

        Dim ppos As Integer

        Wprograms.Clear()

        For y = 0 To 99
            Grouppar(y).Multi = 1
            Grouppar(y).Vstring = ""
        Next


        Try
            FileOpen(1, path, OpenMode.Input)
            Do Until EOF(1)
                progstr = LineInput(1)
                pos = progstr.IndexOf("=")
                lens = progstr.Length
                ' The key drops the space before "=". In "Prog = ..." pos is 5, so the key is
                ' "Prog".
                If pos > 1 Then

                    key = progstr.Substring(0, pos - 1)
                    lens = progstr.Length
                    If key = "Prog" Then

                        ' Fixed widths: 2 characters for the program number, 3 for the group and 6
                        ' for the time ("06:30 "). Integer.Parse accepts the trailing spaces these
                        ' slices may hold. D, E and W default to 100, 1 and 1 when their letter is
                        ' absent.
                        ppp = progstr.Substring(pos + 2, 2)
                        ggg = progstr.Substring(progstr.IndexOf("G") + 2, 3)

                        ttt = progstr.Substring(progstr.IndexOf("T") + 2, 6)
                        ddd = "100"
                        ppos = progstr.IndexOf("D")
                        If ppos > 0 Then ddd = Integer.Parse(progstr.Substring(ppos + 2, 3))
                        eee = "1"
                        ppos = progstr.IndexOf("E")
                        If ppos > 0 Then eee = Integer.Parse(progstr.Substring(ppos + 2, 3))
                        www = "1"
                        ppos = progstr.IndexOf("W")
                        If ppos > 0 Then www = Integer.Parse(progstr.Substring(ppos + 2, 3))
                        Wprogramm1.progno = Integer.Parse(ppp)
                        Wprogramm1.Ugroup = Integer.Parse(ggg)
                        Wprogramm1.time = TimeValue(ttt)
                        Wprogramm1.Dperc = Integer.Parse(ddd)
                        Wprogramm1.Every = Integer.Parse(eee)
                        Wprogramm1.Day = Integer.Parse(www)
                        Wprograms.Add(Wprogramm1)

                    ElseIf key = "Group" Then

                        ' The group number is read as 3 digits after "= " and indexes Grouppar, so
                        ' it must lie within that array.
                        y = Integer.Parse(progstr.Substring(pos + 2, 3))
                        Grouppar(y).Multi = Integer.Parse(progstr.Substring(progstr.IndexOf("M") + 2, 3))


                        ppos = progstr.IndexOf("P")
                        If ppos > 0 Then Grouppar(y).Vperc = Integer.Parse(progstr.Substring(ppos + 2, 3))
                        Dim pos1 As Integer = progstr.IndexOf("S") + 2


                        ' Vstring is the whole rest of the line after "S=".
                        Grouppar(y).Vstring = progstr.Substring(pos1, lens - pos1)
                    End If
                End If
            Loop
            FileClose(1)
            ' The folder of the loaded file.
            Last_dir = System.IO.Path.GetDirectoryName(path)


        Catch Ex As Exception
            FileClose(1)
            MessageBox.Show("Loadprogram " & Ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Bit values: 1 overflow turn-off, 2 percent method, 4 list next vane, 128 test mode, 256
    ''' nodes, 512 info, 1024 lines, 2048 net, 4096 next. Test mode plus show nodes gives 384.
    ''' </summary>
    Private Sub get_options()

        Options_val = 0
        If (Turn_off_vane_on_overflow_CheckBox.Checked) Then Options_val = Options_val + 1
        If (Percent_method_CheckBox.Checked) Then Options_val = Options_val + 2
        If (List_next_Vane.Checked = True) Then Options_val = Options_val + 4
        If (Test_Mode_CheckBox.Checked = True) Then Options_val = Options_val + 128
        If (Show_nodes.Checked = True) Then Options_val = Options_val + 256
        If (Show_info.Checked = True) Then Options_val = Options_val + 512
        If (Show_Lines.Checked = True) Then Options_val = Options_val + 1024
        If (Show_net.Checked = True) Then Options_val = Options_val + 2048
        If (Show_next.Checked = True) Then Options_val = Options_val + 4096

    End Sub
    ''' <summary>
    ''' Every box is cleared first, so any bit missing from Options_val leaves its box unchecked.
    ''' For example, 2050 checks only Percent_method and Show_net.
    ''' </summary>
    Private Sub Set_options()
        Turn_off_vane_on_overflow_CheckBox.Checked = False
        Percent_method_CheckBox.Checked = False
        Show_nodes.Checked = False
        Show_info.Checked = False
        Show_Lines.Checked = False
        Show_net.Checked = False
        List_next_Vane.Checked = False
        Test_Mode_CheckBox.Checked = False
        Show_next.Checked = False

        If (Options_val And 1) > 0 Then Turn_off_vane_on_overflow_CheckBox.Checked = True
        If (Options_val And 2) > 0 Then Percent_method_CheckBox.Checked = True
        If (Options_val And 4) > 0 Then List_next_Vane.Checked = True
        If (Options_val And 128) > 0 Then Test_Mode_CheckBox.Checked = True
        If (Options_val And 256) > 0 Then Show_nodes.Checked = True
        If (Options_val And 512) > 0 Then Show_info.Checked = True
        If (Options_val And 1024) > 0 Then Show_Lines.Checked = True
        If (Options_val And 2048) > 0 Then Show_net.Checked = True
        If (Options_val And 4096) > 0 Then Show_next.Checked = True
    End Sub

End Class
