Public Class InstallationTests

    <Fact>
    Public Sub Vanes_nodes_grid_OK_stores_the_settings_and_the_ini()
        Using s As New Site()
            Dim nodeLocked As Boolean
            s.Answer(Sub(f)
                         Dim grid = DirectCast(f, formT).DGV_Vanes
                         nodeLocked = grid.Columns(1).ReadOnly
                         grid.Rows(0).Cells(1).Value = "99"
                         grid.Rows(0).Cells(2).Value = "15"
                         DirectCast(f, formT).Button1.PerformClick()
                     End Sub)
            s.Form.Set_Nodes_Vanes_MenuItem.PerformClick()
            Assert.True(nodeLocked)
            Assert.Equal(15S, GlobalVariables.vanepar(1).Minflow)
            Assert.Equal(21S, GlobalVariables.vanepar(1).Vnode)
            Assert.Contains("Vane = V=001 X=0060 Y=0150 N=021 I=015", File.ReadAllText(s.Here("Waternet.ini")))

            ' A cell that is no number changes no vane and leaves the grid open.
            Dim stillOpen As Boolean
            s.Answer(Sub(f)
                         Dim grid = DirectCast(f, formT).DGV_Vanes
                         grid.Rows(0).Cells(2).Value = "20"
                         grid.Rows(1).Cells(2).Value = "x"
                         s.Answer(Sub(box) Application.OpenForms(Application.OpenForms.Count - 1).Close())
                         DirectCast(f, formT).Button1.PerformClick()
                         stillOpen = f.Visible
                         DirectCast(f, formT).Button2.PerformClick()
                     End Sub)
            s.Form.Set_Nodes_Vanes_MenuItem.PerformClick()
            Assert.True(stillOpen)
            Assert.Equal(15S, GlobalVariables.vanepar(1).Minflow)
        End Using
    End Sub

    <Fact>
    Public Sub Serial_port_dialog_opens_the_picked_port_and_cancel_keeps_it()
        Dim second = Process.Start(New ProcessStartInfo("socat", "pty,link=/dev/ttyACM1,raw,echo=0 pty,link=/tmp/waternet-base2,raw,echo=0") With {.UseShellExecute = False})
        Try
            Using s As New Site()
                Assert.True(s.PumpUntil(5000, Function() File.Exists("/dev/ttyACM1")))
                For Each choice In {("/dev/ttyACM1", True), ("/dev/ttyACM0", False)}
                    s.Answer(Sub(f)
                                 Dim dialog = DirectCast(f, ComPort)
                                 dialog.CombPort.SelectedItem = choice.Item1
                                 If choice.Item2 Then dialog.OKButton.PerformClick() Else dialog.Cancel_Button.PerformClick()
                             End Sub)
                    s.Form.Set_Com_Port.PerformClick()
                    Assert.Equal("/dev/ttyACM1", s.Form.SerialPort1.PortName)
                    Assert.Equal("/dev/ttyACM1", GlobalVariables.Porta)
                    Assert.True(s.Form.SerialPort1.IsOpen)
                Next
            End Using
        Finally
            second.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub Site_plan_JPG_becomes_the_map_background_and_is_kept_in_the_ini()
        Using s As New Site()
            s.Technician("9743")
            Dim plan = s.Here("plan.jpg")
            Using picture As New Bitmap(40, 30)
                picture.Save(plan, Imaging.ImageFormat.Jpeg)
            End Using
            s.Answer(Site.Pick(plan))
            s.Form.LoadImageToolStripMenuItem.PerformClick()
            Assert.Equal(New Size(40, 30), s.Form.PictureBox1.BackgroundImage.Size)
            s.Form.Close()
            Assert.Contains("Image = " & plan, File.ReadAllText(s.Here("Waternet.ini")))
        End Using
    End Sub

    <Fact>
    Public Sub Net_check_start_links_clear_stop_and_exit()
        Using s As New Site()
            Dim netFrames = Function(last As Integer) s.Frames(&HA, 4, &HFF, &HFF, &H20, last).Count
            s.Form.Net_test_MenuItem.PerformClick()
            Assert.True(s.Form.Net_Panel.Visible)
            s.Form.Test_Mode_CheckBox.Checked = True
            s.Form.Start_Check_net.PerformClick()
            Assert.True(s.PumpUntil(9000, Function() netFrames(1) = 1))
            Assert.Contains("0A 04 FF FF 20 01", s.Form.RichTextBox2.Text)
            s.Send(Asc("Y"), 6, 0, 2, 35, 0, 3, 52)
            s.Send(82, 9, 0, 2, 0, 0, 0, 0, 0, 3, 45)
            Assert.True(s.PumpUntil(12000, Function() s.Form.ColorPanel.Visible))
            s.Form.Clear_net.PerformClick()
            Assert.False(s.Form.ColorPanel.Visible)
            s.Form.Stop_Check_net.PerformClick()
            Assert.True(s.PumpUntil(9000, Function() netFrames(0) = 1))
            s.Form.NetExitButton.PerformClick()
            Assert.False(s.Form.Net_Panel.Visible)
            Assert.True(s.PumpUntil(9000, Function() netFrames(0) = 2))
        End Using
    End Sub

    <Fact>
    Public Sub Restart_programs_broadcasts_the_time_with_LDFIRFS_and_NEXTRFS()
        Using s As New Site()
            s.Answer(Sub(box) box.Close())
            s.Form.Time_Sync_ToolStripMenuItem.PerformClick()
            Assert.True(s.PumpUntil(9000, Function() s.Frames(2, 24, &HFF, &HFE, 0, 1).Any(Function(f) f(14) = 8 AndAlso f(15) = 2)))
        End Using
    End Sub
End Class
