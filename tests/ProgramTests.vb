''' <summary>
''' Drives Form1 end to end inside a Site (a temporary working directory plus a serial line) by
''' clicking its menu items and reading back the run-list text, the saved .prg files and the send
''' panel's columns. Any modal window a click opens is handled by a Site.Answer callback that must
''' be queued before that click. Each test builds a new Site, which clears the shared
''' GlobalVariables tables first.
''' </summary>
Public Class ProgramTests

    ''' <summary>
    ''' Group 1 runs vane 1 and then vane 9, which Site.Ini names as Mainvane and the lists show as
    ''' MV; group 2's program starts at 06:05, while group 1 is still running.
    ''' </summary>
    Private Const TwoGroups As String =
        "Prog = 1  G 1  T 06:00  D 100  E 1  W 1    " & vbCrLf &
        "Prog = 2  G 2  T 06:05  D 100  E 1  W 1    " & vbCrLf &
        "Group = 001 M=001 P=100 S=1=10:00/9=05:00" & vbCrLf &
        "Group = 002 M=001 P=100 S=3=02:00" & vbCrLf

    <Fact>
    Public Sub Editor_OK_saves_the_prg_and_rebuilds_the_run_list()
        Using s As New Site()
            ' The box that follows OK gets its answer queued inside this callback, before Button1
            ' is clicked, so it is already waiting when the box opens.
            s.Answer(Sub(f)
                         Dim editor = DirectCast(f, Form4)
                         editor.DGV_Programs.Rows.Add("2", "2", "07:30", "100", "1", "1")
                         editor.DGV_Groups.Rows(1).Cells(3).Value = "3=04:00"
                         s.Answer(Sub(box) box.Close())
                         editor.Button1.PerformClick()
                     End Sub)
            s.Form.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem.PerformClick()
            Dim saved = File.ReadAllText(s.Here("C:/WATERNET/PROGRAMMS/site.prg"))
            Assert.Contains("Prog = 2  G 2  T 07:30  D 100  E 1  W 1", saved)
            Assert.Contains("Group = 002 M=001 P=000 S=3=04:00", saved)
            s.Form.List_per_Hour.PerformClick()
            ' The new 07:30 program runs the edited 04:00 step: it starts 6 seconds after its
            ' time, at 07:30:06, and ends at 07:34:06.
            Assert.Contains("  2 | 1 |   3 |  1 |  1 |  07:30:06 | 00:04:00 |  07:34:06", s.Form.Programm_RichTextBox.Text)

            ' A cell that is no number keeps the programs and leaves the editor open.
            Dim stillOpen As Boolean
            s.Answer(Sub(f)
                         Dim editor = DirectCast(f, Form4)
                         editor.DGV_Programs.Rows(0).Cells(3).Value = "x"
                         ' Closes whatever form was opened last.
                         s.Answer(Sub(box) Application.OpenForms(Application.OpenForms.Count - 1).Close())
                         editor.Button1.PerformClick()
                         ' Read after the click has returned, so it reflects the editor after the
                         ' failed save.
                         stillOpen = f.Visible
                         ' Button2 closes the editor without saving, which lets the menu click
                         ' return.
                         editor.Button2.PerformClick()
                     End Sub)
            s.Form.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem.PerformClick()
            Assert.True(stillOpen)
            ' Still two, the programs saved by the first half of this test.
            Assert.Equal(2, GlobalVariables.Wprograms.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Run_lists_by_time_vane_and_node()
        Using s As New Site(prg:=TwoGroups)
            s.Form.List_per_Hour.PerformClick()
            Dim text = s.Form.Programm_RichTextBox.Text
            Assert.Contains("  1 | 1 |   1 |  1 |  1 |  06:00:06 | 00:10:00 |  06:10:06", text)
            ' The MV step begins 6 seconds after the previous step's end: 06:10:06 plus 6 gives
            ' 06:10:12.
            Assert.Contains("  1 | 1 |  MV |  1 |  1 |  06:10:12 | 00:05:00 |  06:15:12", text)
            ' Group 2 starts before group 1 ends: a collision.
            Assert.Contains("  2 | 1 |   3 |  1 |  1 |  06:05:06#| 00:02:00 |  06:07:06", text)

            s.Form.List_per_Vane.PerformClick()
            text = s.Form.Programm_RichTextBox.Text
            Assert.Contains("    1   1   06:00:06   00:10:00", text)
            Assert.Contains("   MV   1   06:10:12   00:05:00", text)

            s.Form.List_per_Node.PerformClick()
            text = s.Form.Programm_RichTextBox.Text
            ' Rows are grouped by node: vane 1 on node 2, then vane 3 and the main vane on node 3.
            Assert.Contains("    2   1     1    06:00:06   00:10:00", text)
            Assert.Contains("    3   1    MV    06:10:12   00:05:00", text)
            Assert.Contains("        2     3    06:05:06   00:02:00", text)
        End Using
    End Sub

    <Fact>
    Public Sub Program_saved_and_opened_again_gives_the_same_run_list()
        Using s As New Site(prg:=TwoGroups)
            s.Form.List_per_Hour.PerformClick()
            Dim before = s.Form.Programm_RichTextBox.Text
            Dim copy = s.Here("C:/WATERNET/PROGRAMMS/copy.prg")
            ' Answers the Save dialog, so Prog_File switches to the copy.
            s.Answer(Site.Pick(copy))
            s.Form.ΣΩΣΙΜΟToolStripMenuItem.PerformClick()
            Assert.Equal(copy, GlobalVariables.Prog_File)
            ' other.prg holds the one-group Site.Prg, so its run list must differ from before.
            File.WriteAllText(s.Here("C:/WATERNET/PROGRAMMS/other.prg"), Site.Prg)
            For Each prg In {"other.prg", "copy.prg"}
                s.Answer(Site.Pick(s.Here("C:/WATERNET/PROGRAMMS", prg)))
                s.Form.ΦΟΡΤΩΜΑToolStripMenuItem.PerformClick()
                s.Form.List_per_Hour.PerformClick()
                ' Compares two Booleans: the text must match only for copy.prg.
                Assert.Equal(prg = "copy.prg", before = s.Form.Programm_RichTextBox.Text)
            Next
            ' The title ends with the last opened file and the serial port.
            Assert.EndsWith("(copy.prg)  (/dev/ttyACM0)", s.Form.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Text boxes in the send panel whose names start with one letter, ordered by name, so the
    ''' header comes first and then one entry per node, e.g. C gives SEND, 0, 0.
    ''' </summary>
    Private Shared Function Column(s As Site, letter As String) As String()
        Return s.Form.Send_progarm_panel.Controls.OfType(Of TextBox)().Where(Function(b) b.Name.StartsWith(letter)).OrderBy(Function(b) b.Name).Select(Function(b) b.Text).ToArray()
    End Function

    <Fact>
    Public Sub Resend_starts_every_node_from_step_0()
        Using s As New Site(nodes:="2 3")
            ' Waits until the form's Node_ComTimeout entry 3 turns positive before sending.
            Assert.True(s.PumpUntil(8000, Function() CType(s.Field("Node_ComTimeout"), Short())(3) > 0))
            s.Form.ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem.PerformClick()
            Assert.Equal({"SEND", "0", "0"}, Column(s, "C"))
            Assert.True(s.PumpUntil(20000, Function() Column(s, "D").SequenceEqual({" OK ", "4", "4"})))
        End Using
    End Sub

    <Fact>
    Public Sub Send_percents_only_completes_with_an_ack_per_packet()
        Using s As New Site(nodes:="2 3")
            Assert.True(s.PumpUntil(8000, Function() CType(s.Field("Node_ComTimeout"), Short())(3) > 0))
            s.Form.ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem.PerformClick()
            Assert.Equal(CByte(3), s.Field("Send_mode"))
            Assert.Equal({"STEPS", "1", "1"}, Column(s, "B"))
            ' The second node's count stays 0 here while the first reaches 1.
            Assert.True(s.PumpUntil(20000, Function() Column(s, "D").SequenceEqual({" OK ", "1", "0"})))
            Assert.True(s.PumpUntil(20000, Function() CByte(s.Field("Send_mode")) = 0))
            Assert.False(s.Form.Send_progarm_panel.Visible)
        End Using

        ' Six programs fill the first packet exactly, so it is marked as the last (bit 7).
        Dim six = String.Concat(Enumerable.Range(1, 6).Select(Function(p) "Prog = " & p & "  G 1  T 0" & p & ":00  D 100  E 1  W 1    " & vbCrLf))
        Using s As New Site(prg:=six & "Group = 001 M=001 P=100 S=1=10:00" & vbCrLf)
            s.Send(80, 2, 0, 3)
            Assert.True(s.PumpUntil(2000, Function() CType(s.Field("Node_ComTimeout"), Short())(3) > 0))
            s.Form.ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem.PerformClick()
            Assert.True(s.PumpUntil(12000, Function() s.Frames(3, 24, 0, 3, 1).Count > 0))
            ' Byte 5 equal to 128 (&H80) has only bit 7 set.
            Assert.Equal(128, CInt(s.Frames(3, 24, 0, 3, 1)(0)(5)))
        End Using
    End Sub
End Class
