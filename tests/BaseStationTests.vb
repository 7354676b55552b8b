''' <summary>Form1 on the line with the base station stand-in and its nodes 2 and 3.</summary>
Public Class BaseStationTests

    Private Shared Function Nodes(s As Site, field As String) As Integer()
        Return CType(s.Field(field), Array).Cast(Of Object)().Select(Function(x) CInt(x)).ToArray()
    End Function

    <Fact>
    Public Sub Send_executable_is_acked_node_by_node_and_the_percents_follow()
        Using s As New Site(nodes:="2 3")
            Assert.True(s.PumpUntil(6000, Function() Nodes(s, "Node_ComTimeout")(2) > 0 AndAlso Nodes(s, "Node_ComTimeout")(3) > 0))
            s.Form.Send_programm_MenuItem.PerformClick()
            Dim modes As New List(Of Integer) From {CInt(s.Field("Send_mode"))}
            Assert.True(s.PumpUntil(60000, Function()
                                               Dim m = CInt(s.Field("Send_mode"))
                                               If m <> modes.Last() Then modes.Add(m)
                                               Return m = 0
                                           End Function))
            Assert.Equal({1, 3, 0}, modes)
            Assert.Equal(Nodes(s, "Node_steps_stored").Skip(2).Take(2), Nodes(s, "Node_steps_verified").Skip(2).Take(2))
            Assert.Equal(4, Nodes(s, "Node_steps_verified")(3))
            Assert.False(s.Form.Send_progarm_panel.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Vane_ON_and_OFF_reach_the_node_the_map_and_the_log()
        Using s As New Site(nodes:="2 3")
            Assert.True(s.PumpUntil(6000, Function() CType(s.Field("Ninfo"), Label())(2).Text = "3.3"))
            Dim vane = CType(s.Field("Vane"), Label())(2)
            Site.Mouse(vane, "OnClick", MouseButtons.Right)
            Assert.True(s.Form.Vane_control_Panel.Visible)
            s.Form.VCP_Vave_on_time.Text = "60"
            s.Form.VCP_Vave_on.PerformClick()
            Assert.True(s.PumpUntil(12000, Function() vane.BackColor = Color.Coral))
            Assert.Matches("^0[01]:\d\d$", CType(s.Field("VDur"), Label())(2).Text)

            Site.Mouse(vane, "OnClick", MouseButtons.Right)
            s.Form.VCP_Vave_off.PerformClick()
            Assert.True(s.PumpUntil(12000, Function() vane.BackColor = Color.LimeGreen))
            Dim log = File.ReadAllText(s.Here("C:/WATERNET/LOGS/VaneLog_" & Date.Today.ToString("yyyy-MM") & ".TXT"))
            Assert.Contains("|  2 |    ON   |", log)
            Assert.Contains("|  2 |   OFF   |", log)

            Site.Mouse(vane, "OnClick", MouseButtons.Right)
            s.Form.VCP_Vave_List.PerformClick()
            Assert.Contains("|  2 |    ON   |", s.Form.RichTextBox2.Text)
            Assert.Contains("|  2 |   OFF   |", s.Form.RichTextBox2.Text)
        End Using

        ' Vane 3 moved to slot 5 of node 3 in the grid: ON and OFF still go to node 3; an empty
        ' on-time sends nothing.
        Using s As New Site()
            s.Technician("9743")
            s.Answer(Sub(f)
                         DirectCast(f, formT).DGV_Vanes.Rows(2).Cells(1).Value = "35"
                         DirectCast(f, formT).Button1.PerformClick()
                     End Sub)
            s.Form.Set_Nodes_Vanes_MenuItem.PerformClick()
            Assert.Null(CType(s.Field("node_Box"), Button())(4))
            Dim vane = CType(s.Field("Vane"), Label())(3)
            Site.Mouse(vane, "OnClick", MouseButtons.Right)
            s.Form.VCP_Vave_on_time.Text = ""
            s.Form.VCP_Vave_on.PerformClick()
            Assert.True(s.Form.Vane_control_Panel.Visible)
            s.Form.VCP_Vave_on_time.Text = "60"
            s.Form.VCP_Vave_on.PerformClick()
            Assert.True(s.PumpUntil(9000, Function() s.Frames(3, 24, 0, 3, 2, 3, 2, 5).Count = 1))
            Site.Mouse(vane, "OnClick", MouseButtons.Right)
            s.Form.VCP_Vave_off.PerformClick()
            Assert.True(s.PumpUntil(9000, Function() s.Frames(3, 24, 0, 3, 2, 3, 3, 5).Count = 1))
        End Using
    End Sub
End Class
