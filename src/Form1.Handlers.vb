Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Load_month_log_Click(sender As Object, e As EventArgs) Handles Load_month_log.Click
        ' List_Vanelog falls back to the current month's file.
        LogFile = ""
        List_Vanelog(0)
    End Sub

    Private Sub Load_other_log_Click(sender As Object, e As EventArgs) Handles Load_other_log.Click
        Dim openFileDialog As New OpenFileDialog()
        openFileDialog.InitialDirectory = "C:\WATERNET\LOGS"
        openFileDialog.Filter = " (*.TXT)|*.TXT"

        If openFileDialog.ShowDialog() = DialogResult.OK Then
            ' A cancelled dialog or an empty name leaves LogFile and the list as they were.
            If openFileDialog.FileName <> "" Then
                ' LogFile stays set after this call until Load_month_log_Click clears it.
                LogFile = openFileDialog.FileName
                List_Vanelog(0)
            End If
        End If
    End Sub

    Private Sub ΡΥΘΜΙΣΕΙΣToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΡΥΘΜΙΣΕΙΣToolStripMenuItem.Click
        Sub_panels_off()
        Parameter_Panel.Visible = True
    End Sub

    Private Sub Param_panel_exit_Click(sender As Object, e As EventArgs) Handles Param_panel_exit.Click
        Parameter_Panel.Visible = False
        ' Closing the panel always rewrites Waternet.ini in the current working directory, whether
        ' or not a setting changed.
        SaveiniFile(My.Computer.FileSystem.CurrentDirectory & "\Waternet.ini")
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
        Sub_panels_off()
        Settings_panel.Visible = True
    End Sub

    Private Sub Settings_panel_exit_Click(sender As Object, e As EventArgs) Handles Settings_panel_exit.Click
        Settings_panel.Visible = False
        SaveiniFile(My.Computer.FileSystem.CurrentDirectory & "\Waternet.ini")
    End Sub

    Private Sub ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem.Click
        Password_TextBox.Text = ""
        Password_Panel.Visible = True
    End Sub

    Private Sub Password_button_Click(sender As Object, e As EventArgs) Handles Password_button.Click
        check_password(Password_TextBox.Text)
        ' The panel closes whatever check_password decides, so a wrong entry gives no second try
        ' without reopening it from the menu.
        Password_Panel.Visible = False
    End Sub

    Private Sub ΑΠΟΣΤΟΛΗ_ΡΥΘΜΙΣΕΩΝ_ΒΑΝΩΝ_Click(sender As Object, e As EventArgs) Handles ΑΠΟΣΤΟΛΗ_ΡΥΘΜΙΣΕΩΝ_ΒΑΝΩΝ.Click
        Start_Send_Vane_param()
    End Sub

    Private Sub ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem.Click
        ' The nodes report their next runs, as at start-up.
        Send_Time_RFS = 3
    End Sub

    Private Sub SAVE_INI_Click(sender As Object, e As EventArgs) Handles SAVE_INI.Click
        Dim SaveFileDialog As New SaveFileDialog()
        SaveFileDialog.InitialDirectory = "C:\WATERNET\INI"
        SaveFileDialog.Filter = " (*.INI)|*.ini"

        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            ' The file is written only on OK with a name; Waternet.ini itself is not touched.
            If SaveFileDialog.FileName <> "" Then SaveiniFile(SaveFileDialog.FileName)
        End If
    End Sub

    Private Sub LOAD_INI_Click(sender As Object, e As EventArgs) Handles LOAD_INI.Click
        Dim openFileDialog As New OpenFileDialog()
        openFileDialog.InitialDirectory = "C:\WATERNET\INI"
        openFileDialog.Filter = " (*.INI)|*.ini"

        If openFileDialog.ShowDialog() = DialogResult.OK Then
            If openFileDialog.FileName <> "" Then
                LoadiniFile(openFileDialog.FileName)
                ' The map takes the loaded places.
                For n As Integer = 1 To Maxnodes
                    ' Boxes that were never created are skipped, so a node missing from the map
                    ' gets no control from the file.
                    If node_Box(n) IsNot Nothing Then node_Box(n).Location = Node_Location(n)
                Next
                ' Vane index 0 is never moved; the loop starts at 1 and stops before Vane_no.
                For k As Integer = 1 To GlobalVariables.Vane_no - 1
                    If Vane(k) IsNot Nothing Then Vane(k).Location = GlobalVariables.vanepar(k).Location
                Next
                nodes_Vane_update()
                Refreshnet()
            End If
        End If
    End Sub

    Private Sub Main_nb_Click(sender As Object, e As EventArgs) Handles Main_nb.Click
        ' The main station's links alone.
        Show_net.Checked = False
        ' Node_show entries 1 to Maxnodes are cleared first, so node 1 is the only one left at 1
        ' for Refreshnet.
        For n As Integer = 1 To Maxnodes
            Node_show(n) = 0
        Next
        Node_show(1) = 1
        Refreshnet()
    End Sub

    Private Sub What_Button_MouseDown(sender As Object, e As MouseEventArgs) Handles What_Button.MouseDown
        Dim node As Short
        ' The list lasts only while the button is held; What_Button_MouseUp hides it again.
        Programm_RichTextBox.Clear()
        For k As Short = 1 To GlobalVariables.Vane_no - 1
            ' Integer division keeps the tens part of Vnode, so Vnode 53 gives node 5; vanes with
            ' Vnode below 10 get node 0 and are left out.
            node = GlobalVariables.vanepar(k).Vnode \ 10
            If node > 0 Then
                If k = Masterno Then
                    Vanename = "MV"
                Else
                    Vanename = k.ToString
                End If
                ' Vane 7 on node 5 prints as "   7    5  " followed by its description; the
                ' Masterno vane prints "MV" in place of its number.
                Programm_RichTextBox.AppendText(Vanename.PadLeft(4) & node.ToString.PadLeft(5) & "  " & GlobalVariables.vanepar(k).Vdescr & vbNewLine)
            End If
        Next
        Programm_RichTextBox.Visible = True
    End Sub

    Private Sub What_Button_MouseUp(sender As Object, e As MouseEventArgs) Handles What_Button.MouseUp
        Programm_RichTextBox.Visible = False
    End Sub

    Private Sub RichTextBox2_MouseClick(sender As Object, e As MouseEventArgs) Handles RichTextBox2.MouseClick
        Dim L1 As String
        Dim Vn, Vnum As Int32
        If e.Button <> MouseButtons.Left Then Exit Sub
        Vn = RichTextBox2.GetLineFromCharIndex(RichTextBox2.GetCharIndexFromPosition(e.Location))
        ' GetCharIndexFromPosition picks the nearest character, so a click under the text maps to
        ' the last line; this check stops an empty box, which has no lines.
        If Vn >= RichTextBox2.Lines.Length Then Exit Sub
        L1 = RichTextBox2.Lines(Vn)
        ' The vane number is read as List_Vanelog reads it: 3 characters after the first "|".
        Vn = L1.IndexOf("|")
        ' The "|" must not be the first character, and three characters must follow it. For
        ' "ab|012 x", the index is 2 and "012" parses to 12; text that fails TryParse lists
        ' nothing.
        If Vn > 0 And L1.Length > Vn + 3 Then
            If Int32.TryParse(L1.Substring(Vn + 1, 3), Vnum) Then List_Vanelog(Vnum)
        End If
    End Sub

    Private Sub RichTextBox2_MouseUp(sender As Object, e As MouseEventArgs) Handles RichTextBox2.MouseUp
        ' A right click always lists with 0, wherever it lands.
        If e.Button = MouseButtons.Right Then List_Vanelog(0)
    End Sub

    ''' <summary>
    ''' Queues the humidity-sensor setting for node usednn: byte 6 is 4 for 100% and 5 for 0%.
    ''' </summary>
    Private Sub Set_Hum_value(ByVal code As Byte, ByVal percent As String)
        Dim bufIdx As Integer
        For bufIdx = 0 To 30
            TXbuff(bufIdx) = 0
        Next
        TXbuff(0) = 3         'CMD_SEND_VANE
        TXbuff(1) = 24      'TXbuf_len
        TXbuff(2) = 0        'TX or RX
        ' usednn must already hold the chosen node, because the node byte is taken from it here.
        TXbuff(3) = usednn        'node
        TXbuff(4) = 2        'PROGRAM
        TXbuff(5) = 3        'STEP
        TXbuff(6) = code

        ' Only the frame and its length are stored; TextBox2 shows the new percent before anything
        ' has reached the port.
        Send_TXbuf_RFS = 26
        TextBox2.Text = percent
    End Sub

End Class
