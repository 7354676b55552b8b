Public Class MenuTests
    Private Shared ReadOnly MonthLog As String = "C:/WATERNET/LOGS/VaneLog_" & Date.Today.ToString("yyyy-MM") & ".TXT"
    Private Shared ReadOnly Lines As String() = {"16/12 06:00:06 |  1 |    ON   |    0 | 10:00 |  ", "16/12 06:10:12 |  2 |    ON   |    0 | 05:00 |  "}

    Private Shared Function NodeBox(s As Site, n As Integer) As Button
        Return CType(s.Field("node_Box"), Button())(n)
    End Function

    <Fact>
    Public Sub Month_log_and_a_picked_log_are_listed()
        Using s As New Site()
            File.WriteAllLines(s.Here(MonthLog), Lines)
            File.WriteAllLines(s.Here("C:/WATERNET/LOGS/Old.TXT"), {"01/11 06:00:06 |  3 |    ON   |    0 | 02:00 |  "})
            s.Form.Load_month_log.PerformClick()
            Assert.Contains(Lines(1), s.Form.RichTextBox2.Text)
            s.Answer(Site.Pick(s.Here("C:/WATERNET/LOGS/Old.TXT")))
            s.Form.Load_other_log.PerformClick()
            Assert.Contains("|  3 |", s.Form.RichTextBox2.Text)
            Assert.DoesNotContain(Lines(1), s.Form.RichTextBox2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Log_pane_click_narrows_to_one_vane_and_a_right_click_lists_all()
        Using s As New Site()
            File.WriteAllLines(s.Here(MonthLog), Lines)
            s.Form.Load_month_log.PerformClick()
            Dim pane = s.Form.RichTextBox2
            Dim at = pane.GetPositionFromCharIndex(pane.GetFirstCharIndexFromLine(1) + 3)
            Site.Mouse(pane, "OnMouseClick", MouseButtons.Left, at)
            Assert.Contains(Lines(1), pane.Text)
            Assert.DoesNotContain(Lines(0), pane.Text)
            Site.Mouse(pane, "OnMouseUp", MouseButtons.Right)
            Assert.Contains(Lines(0), pane.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Technician_password_shows_the_technician_items_only_when_right()
        Using s As New Site()
            Assert.False(s.Form.SettingsToolStripMenuItem.Available)
            For Each attempt In {("9743", True), ("1367", False)}
                s.Form.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem.PerformClick()
                Assert.True(s.Form.Password_Panel.Visible)
                s.Form.Password_TextBox.Text = attempt.Item1
                s.Form.Password_button.PerformClick()
                Assert.False(s.Form.Password_Panel.Visible)
                Assert.Equal(attempt.Item2, s.Form.SettingsToolStripMenuItem.Available)
                Assert.Equal(attempt.Item2, s.Form.LoadImageToolStripMenuItem.Available)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Settings_panels_open_close_and_save_the_ini()
        Using s As New Site()
            s.Form.ΡΥΘΜΙΣΕΙΣToolStripMenuItem.PerformClick()
            Assert.True(s.Form.Parameter_Panel.Visible)
            s.Form.Global_percent.Text = "80"
            s.Form.Param_panel_exit.PerformClick()
            Assert.False(s.Form.Parameter_Panel.Visible)
            Assert.Contains("Global% = 80", File.ReadAllText(s.Here("Waternet.ini")))

            s.Technician("9743")
            s.Form.SettingsToolStripMenuItem.PerformClick()
            Assert.True(s.Form.Settings_panel.Visible)
            s.Form.NDR_value.Text = "12"
            s.Form.Settings_panel_exit.PerformClick()
            Assert.False(s.Form.Settings_panel.Visible)
            Assert.Contains("NodeDR = 12", File.ReadAllText(s.Here("Waternet.ini")))
        End Using
    End Sub

    <Fact>
    Public Sub Vane_settings_send_starts_for_the_reporting_nodes()
        Using s As New Site()
            s.Send(80, 2, 0, 3)
            Assert.True(s.PumpUntil(2000, Function() CType(s.Field("Node_ComTimeout"), Short())(3) > 0))
            s.Form.ΑΠΟΣΤΟΛΗ_ΡΥΘΜΙΣΕΩΝ_ΒΑΝΩΝ.PerformClick()
            Assert.Equal(CByte(2), s.Field("Send_mode"))
            Dim rows = s.Form.Send_progarm_panel.Controls.OfType(Of TextBox)().Where(Function(b) b.Name.StartsWith("A")).Select(Function(b) b.Text)
            Assert.Equal({"NODE", "3"}, rows)
        End Using
    End Sub

    <Fact>
    Public Sub Update_NEXT_broadcasts_the_time_with_NEXTRFS()
        Using s As New Site()
            ' A pre-open of 300 s goes out as 150 two-second units.
            s.Form.Pre_open.Text = "300"
            s.Form.ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem.PerformClick()
            Assert.True(s.PumpUntil(9000, Function() s.Frames(2, 24, &HFF, &HFE, 0, 1).Any(Function(f) f(14) = 8 AndAlso f(16) = 150)))
        End Using
    End Sub

    <Fact>
    Public Sub Settings_backup_saves_and_loads_the_ini()
        Using s As New Site()
            Dim backup = s.Here("C:/WATERNET/INI/backup.ini")
            s.Answer(Site.Pick(backup))
            s.Form.SAVE_INI.PerformClick()
            Dim text = File.ReadAllText(backup)
            Assert.Contains("Vane = V=001 X=0060 Y=0150", text)
            File.WriteAllText(backup, text.Replace("V=001 X=0060 Y=0150", "V=001 X=0200 Y=0250"))
            s.Answer(Site.Pick(backup))
            s.Form.LOAD_INI.PerformClick()
            Assert.Equal(New Point(200, 250), CType(s.Field("Vane"), Label())(1).Location)
        End Using
    End Sub

    <Fact>
    Public Sub Main_leaves_only_the_main_station_links()
        Using s As New Site()
            Site.Mouse(NodeBox(s, 2), "OnMouseDown", MouseButtons.Left)
            Assert.Equal(CByte(1), CType(s.Field("Node_show"), Byte())(2))
            s.Form.Net_test_MenuItem.PerformClick()
            Assert.True(s.Form.Show_net.Checked)
            s.Form.Main_nb.PerformClick()
            Assert.Equal({0, 1, 0, 0}, CType(s.Field("Node_show"), Byte()).Take(4).Select(Function(b) CInt(b)))
            Assert.False(s.Form.Show_net.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Question_button_shows_the_vanes_while_held()
        Using s As New Site()
            Site.Mouse(s.Form.What_Button, "OnMouseDown", MouseButtons.Left)
            Assert.True(s.Form.Programm_RichTextBox.Visible)
            Assert.Contains("   1    2  garden", s.Form.Programm_RichTextBox.Text)
            Assert.Contains("  MV    3  pump", s.Form.Programm_RichTextBox.Text)
            Site.Mouse(s.Form.What_Button, "OnMouseUp", MouseButtons.Left)
            Assert.False(s.Form.Programm_RichTextBox.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Humidity_100_queues_the_sensor_frame_for_the_node()
        Using s As New Site()
            s.Form.Set_Hum_Sensor.Checked = True
            Site.Mouse(NodeBox(s, 2), "OnMouseDown", MouseButtons.Left)
            Assert.True(s.Form.Hum_Set_Panel.Visible)
            s.Form.Hum_H.PerformClick()
            Assert.Equal("100", s.Form.TextBox2.Text)
            Assert.True(s.PumpUntil(9000, Function() s.Frames(3, 24, 0, 2, 2, 3, 4).Count > 0))
        End Using
    End Sub
End Class
