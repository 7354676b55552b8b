
''' <summary>
''' These tests start the program in a fresh Site and check what it reads, draws and sends at
''' startup, how it copes with an empty program or vanes on node 1 and slot 7, and that exiting
''' waits, rewrites Waternet.ini and closes the port. Each test holds its Site in Using, so its
''' directory and globals are fresh and the form is closed afterward.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub Startup_reads_the_site_opens_the_line_and_draws_the_map()
        Using s As New Site()
            Assert.True(s.Form.SerialPort1.IsOpen)
            Assert.Equal("/dev/ttyACM0", s.Form.SerialPort1.PortName)
            Dim boxes = s.Form.PictureBox1.Controls.OfType(Of Button)().Select(Function(b) b.Text).ToList()
            Assert.Equal({"1", "2", "3"}, boxes.OrderBy(Function(x) x))
            Dim vanes = s.Form.PictureBox1.Controls.OfType(Of Label)().Where(Function(l) l.BorderStyle = BorderStyle.FixedSingle).Select(Function(l) l.Text).ToList()
            ' The vane with V=009 is the ini's Mainvane, so its label reads MV rather than 9.
            Assert.Equal({"1", "2", "3", "MV"}, vanes.OrderBy(Function(x) x))
            ' Node 003 has X=0300 Y=0060 in the ini, so its button sits at (300, 60).
            Assert.Equal(New Point(300, 60), s.Form.PictureBox1.Controls.OfType(Of Button)().First(Function(b) b.Text = "3").Location)
            Assert.Equal(1, GlobalVariables.Wprograms.Count)
            Assert.Equal("1=10:00/2=05:00", GlobalVariables.Grouppar(1).Vstring)
            ' A frame starting with &H25 is the 4-byte keep-alive in Site.Listen; PumpUntil waits
            ' up to 5 seconds for one.
            Assert.True(s.PumpUntil(5000, Function() s.Frames(&H25, 24, Asc("Z"), Asc("U")).Count > 0))
        End Using
    End Sub

    <Fact>
    Public Sub Startup_with_an_empty_program_or_vanes_on_node_1_and_slot_7_opens_the_line()
        Using s As New Site(prg:="")
            Assert.True(s.Form.SerialPort1.IsOpen)
            Assert.Equal(0, GlobalVariables.Wprograms.Count)
        End Using
        ' A vane on the base (node 1) and one in slot 7 of node 3, in the program.
        Using s As New Site(ini:=Site.Ini & "Vane = V=004 X=0400 Y=0150 N=011 I=000 A=000 P=000 T=000 H=000 S=000 R=000 D=base" & vbCrLf &
                                 "Vane = V=005 X=0460 Y=0150 N=037 I=000 A=000 P=000 T=000 H=000 S=000 R=000 D=far" & vbCrLf,
                            prg:=Site.Prg.Replace("2=05:00", "5=05:00"))
            Assert.True(s.Form.SerialPort1.IsOpen)
            ' node_Box is private to Form1, so it is read through Site.Field.
            Dim boxes = CType(s.Field("node_Box"), Button())
            Assert.NotNull(boxes(1))
            Assert.Null(boxes(4))
            Assert.True(CType(s.Field("Vane"), Label())(4).Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Exit_counts_down_saves_the_ini_and_closes_the_port()
        Using s As New Site()
            Dim clock = Diagnostics.Stopwatch.StartNew()
            s.Form.ΕΞΟΔΟΣToolStripMenuItem.PerformClick()
            ' PerformClick returns only after the exit countdown, so the click alone takes 10 to
            ' 15 seconds.
            Assert.InRange(clock.ElapsedMilliseconds, 10000, 15000)
            Assert.True(s.Form.IsDisposed)
            Assert.False(s.Form.SerialPort1.IsOpen)
            Dim ini = File.ReadAllText(s.Here("Waternet.ini"))
            ' The rewritten ini must keep the node and vane lines exactly as they were read.
            Assert.Contains("Node = N=003 X=0300 Y=0060", ini)
            Assert.Contains("Vane = V=009 X=0340 Y=0150 N=034", ini)
        End Using
    End Sub
End Class
