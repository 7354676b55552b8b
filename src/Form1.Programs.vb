' Turns the stored program list (Wprograms) into a timed list of vane runs, splits that list into
' steps per node, shows it three ways in Programm_RichTextBox, and sends programs, duration
' percents and vane parameters to the nodes through sent_TXbuff. Make_exelist must run before
' Update_node_progsteps, and both must run before any view or program send, because each reads
' only the arrays the previous one filled. Sending is shared by three modes picked by Send_mode (1
' program, 2 vane parameters, 3 percents). A Start routine builds the status grid and sets
' Node_state to 1 for responding nodes. A Scheduler sends at most one packet per call and moves
' that node to state 2 through Last_*_Send. The matching Ack handler returns it to state 1 and
' records progress, either in the step counters or in the grid text.
Imports System.IO
Imports System.IO.Ports
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves to a .prg file chosen by the user and remembers the path in Prog_File; the header is
    ''' refreshed even when the dialog is cancelled.
    ''' </summary>
    Private Sub ΣΩΣΙΜΟToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΣΩΣΙΜΟToolStripMenuItem.Click
        Dim SaveFileDialog As New SaveFileDialog()
        SaveFileDialog.InitialDirectory = "C:\WATERNET\PROGRAMMS"
        SaveFileDialog.Filter = " (*.PRG)|*.prg"

        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            If SaveFileDialog.FileName <> "" Then
                Call Saveprogram(SaveFileDialog.FileName)
                Prog_File = SaveFileDialog.FileName
            End If
        End If
        Rfsh_Header()
    End Sub

    ''' <summary>
    ''' Loads a .prg file through Loadprogram; Prog_File changes only after a file was chosen, but
    ''' the header is refreshed in every case.
    ''' </summary>
    Private Sub ΦΟΡΤΩΜΑToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΦΟΡΤΩΜΑToolStripMenuItem.Click
        Dim openFileDialog As New OpenFileDialog()

        openFileDialog.InitialDirectory = "C:\WATERNET\PROGRAMMS"
        openFileDialog.Filter = " (*.PRG)|*.prg"

        If openFileDialog.ShowDialog() = DialogResult.OK Then
            If openFileDialog.FileName <> "" Then
                Call Loadprogram(openFileDialog.FileName)
                Prog_File = openFileDialog.FileName
            End If
        End If
        Rfsh_Header()

    End Sub

    Private Sub ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem.Click
        Call Opendb()
    End Sub

    ''' <summary>
    ''' Each list view rebuilds Exelist and the per-node steps from Wprograms and the current
    ''' percent and wait settings first, so it always shows the schedule those settings give now.
    ''' </summary>
    Private Sub List_per_Hour_Click(sender As Object, e As EventArgs) Handles List_per_Hour.Click
        Call Make_exelist()
        Call Update_node_progsteps()
        Programm_RichTextBox.Clear()
        Call view_list_per_time()
    End Sub


    Private Sub List_per_Vane_Click(sender As Object, e As EventArgs) Handles List_per_Vane.Click
        Call Make_exelist()
        Call Update_node_progsteps()
        Programm_RichTextBox.Clear()
        Call view_list_per_Vane()

    End Sub

    Private Sub List_per_Node_Click(sender As Object, e As EventArgs) Handles List_per_Node.Click
        Call Make_exelist()
        Call Update_node_progsteps()
        Programm_RichTextBox.Clear()
        Call view_list_per_Node()

    End Sub

    ''' <summary>
    ''' Builds the flat execution list, Exelist_*, in Wprograms order: each vane run of a program's
    ''' group gets a start time and duration in seconds, and Exelist_Size ends as the count of runs.
    ''' </summary>
    Public Sub Make_exelist()
        'List of every program execution with start time
        'and duration in seconds 
        Dim node, vane, exestep As Short
        Dim n, x, waitstep, exetime As Integer
        Dim Sminstr As String
        Dim multi As Short
        Dim Sminlong As Long
        Dim Exetimes(6) As Long
        Dim Every, Day As Byte
        Dim global_perc As Integer

        'make the exectution list 
        For exestep = 0 To 200
            ' Clearing the durations matters beyond this method: Update_node_progsteps reads one
            ' entry past Exelist_Size and skips it only because its duration is 0.
            Exelist_dur(exestep) = 0
        Next
        ' An unreadable global percent counts as 100 and an unreadable wait time as 0 seconds.
        If Not Integer.TryParse(Global_percent.Text, global_perc) Then global_perc = 100
        If Not Integer.TryParse(Wait_time.Text, waitstep) Then waitstep = 0

        exestep = 0
        For v As Integer = 0 To Wprograms.Count - 1
            node = Wprograms(v).Ugroup
            ' Programs with Ugroup 0 are skipped; otherwise Ugroup picks the Grouppar entry whose
            ' Vstring lists the vane/duration pairs.
            If node > 0 Then
                Dim Pperc As Integer = Wprograms(v).Dperc
                Sminstr = Wprograms(v).time.ToString("HH:mm")
                Sminlong = GetSecs_hm(Sminstr)
                Every = Wprograms(v).Every
                Day = Wprograms(v).Day
                'Always fist sub-progarm of the group has the same execution times
                Vstring_To_array(Grouppar(node).Vstring)
                ' Multi 0 becomes 1 and anything above 4 becomes 4, so between 1 and 4 channels
                ' run side by side.
                multi = Grouppar(node).Multi
                If multi = 0 Then multi = 1
                If multi > 4 Then multi = 4
                ' Every channel starts at the program's start time.
                For n = 0 To multi
                    Exetimes(n) = Sminlong
                Next
                For j = 0 To valuesize Step 2
                    vane = value(j)
                    exetime = value(j + 1)
                    ' Example: a 600 s run with global percent 80 and program percent 50 gives
                    ' 600*80*50/10000 = 240 s; the quotient is rounded when stored back into the
                    ' Integer.
                    If Percent_method_CheckBox.Checked Then
                        exetime = exetime * global_perc * Pperc / 10000
                    End If
                    ' Runs of 20 seconds or less are left out, so they never reach the node steps
                    ' or any view.
                    If exetime > 20 Then
                        x = 0
                        ' multi gives 1-4 parallel channels, and each vane goes to the channel
                        ' that frees up earliest.
                        For n = 1 To multi - 1
                            ' The strict comparison gives ties to the lowest channel. Example:
                            ' multi 2, start 3600, wait 10, runs of 300, 200 and 100 s. The first
                            ' run goes to channel 0 at 3610 (channel 0 then 3910). The second goes
                            ' to channel 1 at 3610 (channel 1 then 3810). The third goes to
                            ' channel 1 at 3820.
                            If Exetimes(x) > Exetimes(n) Then x = n
                        Next
                        Sminlong = Exetimes(x) + waitstep
                        Exetimes(x) = Exetimes(x) + exetime + waitstep
                        Exelist_time(exestep) = Sminlong
                        Exelist_vane(exestep) = vane
                        Exelist_dur(exestep) = exetime
                        Exelist_Group(exestep) = node
                        Exelist_Mult(exestep) = multi
                        Exelist_Every(exestep) = Every
                        Exelist_Day(exestep) = Day
                        exestep = exestep + 1
                    End If
                Next
            End If
        Next
        ' Exelist_Size is a count, so valid entries are 0 to Exelist_Size - 1.
        Exelist_Size = exestep
    End Sub

    ''' <summary>
    ''' Distributes Exelist runs to the nodes that own their vanes, keeping Exelist order within
    ''' each node. It then makes sure each local vane 1 to 4 of every node has at least one step.
    ''' </summary>
    Public Sub Update_node_progsteps()
        'Split the execution list into program steps per node
        Dim vane, vnode, node, stepno As Short
        Dim x, dur As Integer
        Dim starttime As Long

        For node = 0 To Maxnodes
            Node_steps_cnt(node) = 0
            Node_steps_verified(node) = 0
            Node_vane_steps(node, 1) = 0
            Node_vane_steps(node, 2) = 0
            Node_vane_steps(node, 3) = 0
            Node_vane_steps(node, 4) = 0
        Next

        ' The loop runs to Exelist_Size inclusive; that extra entry has duration 0 and is dropped
        ' by the dur > 0 test.
        For x = 0 To Exelist_Size
            starttime = Exelist_time(x)
            dur = Exelist_dur(x)
            vane = Exelist_vane(x)
            vnode = vanepar(vane).Vnode
            ' Vnode holds node * 10 + local vane: 34 gives node 3 and vane 4.
            vane = vnode Mod 10
            ' Example: Vnode 34 gives node 3, local vane 4.
            node = vnode \ 10
            stepno = Node_steps_cnt(node)
            ' A node keeps at most 80 real steps; later runs for it are dropped without notice.
            If stepno < 80 Then
                If dur > 0 Then
                    Node_Prg_time(node, stepno) = starttime
                    Node_Prg_vane(node, stepno) = vane
                    Node_Prg_Vanno(node, stepno) = Exelist_vane(x)
                    Node_Prg_dur(node, stepno) = dur
                    Node_Prg_day(node, stepno) = Exelist_Day(x)
                    Node_Prg_Every(node, stepno) = Exelist_Every(x)
                    ' These per-vane counts decide below which vanes get a placeholder step.
                    Node_vane_steps(node, vane) = Node_vane_steps(node, vane) + 1
                    stepno = stepno + 1
                    Node_steps_cnt(node) = stepno
                End If
            End If
        Next

        ' Placeholders are appended after the real steps, so a node whose step 0 is a placeholder
        ' has no real runs at all.
        For node = 1 To Maxnodes
            For vane = 1 To 4
                If Node_vane_steps(node, vane) = 0 Then
                    'Empty step for a vane without program
                    Node_vane_steps(node, vane) = 1
                    stepno = Node_steps_cnt(node)
                    Node_steps_cnt(node) = Node_steps_cnt(node) + 1
                    ' 131070 and 32766 halve to 65535 and 16383 in Send_NodeRec, where a halved
                    ' duration of 16383 is sent as 65535; view_list_per_Node tests step 0 against
                    ' 131070.
                    Node_Prg_time(node, stepno) = 65535 * 2
                    Node_Prg_vane(node, stepno) = vane
                    Node_Prg_Vanno(node, stepno) = Exelist_vane(x)
                    Node_Prg_dur(node, stepno) = 16383 * 2
                End If
            Next
            ' The stored count includes placeholders; the schedulers compare it with
            ' Node_steps_verified to know a node is done.
            Node_steps_stored(node) = Node_steps_cnt(node)
        Next
    End Sub

    ''' <summary>
    ''' Parses a Vstring into the shared value array as alternating vane numbers and durations,
    ''' setting valuesize to the last index used.
    ''' </summary>
    Private Sub Vstring_To_array(path As String)
        'Extranct values from string o pairs int array
        Dim Cdelimiter() As Char = {"/"c, "="c, "_"c, " "c}
        Dim words As String()
        Dim word As String
        Dim cnt As Short
        ' Double spaces are collapsed first because Split would otherwise produce empty words,
        ' which Integer.Parse or GetSecs would then receive.
        While InStr(1, path, "  ") <> 0
            path = Replace(path, "  ", " ")
        End While
        path = Trim(path)
        If path <> "" Then
            ' Example: four words such as "5=A 7=B" give value(0)=5, value(1)=GetSecs("A"),
            ' value(2)=7, value(3)=GetSecs("B") and valuesize 3, so Make_exelist's Step 2 loop
            ' visits 0 and 2.
            words = path.Split(Cdelimiter)

            cnt = 0
            For Each word In words
                ' Even positions must be plain integers; a non-numeric word there makes
                ' Integer.Parse throw.
                If (cnt Mod 2 = 0) Then
                    value(cnt) = Integer.Parse(word)
                Else
                    value(cnt) = GetSecs(word)
                End If
                cnt = cnt + 1
            Next
            ' When the string is empty, value and valuesize keep what the previous call left.
            valuesize = cnt - 1
        End If
        For cnt = 0 To valuesize
            Debug.WriteLine(value(cnt))
        Next

    End Sub

    ''' <summary>
    ''' Lists the runs of each vane 1 to 90 in Exelist order, numbering them per vane. Start and
    ''' duration are printed as TimeSpan values (h:mm:ss).
    ''' </summary>
    Public Sub view_list_per_Vane()
        'Select a vane and view execution period - delay
        'Vane period into seconds, delay into hour:minutes
        Programm_RichTextBox.Visible = True
        Programm_RichTextBox.AppendText(vbCrLf)
        Programm_RichTextBox.AppendText("      ΠΡΟΓΡΑΜΜΑ ΑΝΑ ΒΑΝΑ     " + vbNewLine)
        Programm_RichTextBox.AppendText("ΒΑΝΑ   ΒΗΜΑ  ΑΡΧΗ     ΔΙΑΡΚΕΙΑ " + vbNewLine)

        Programm_RichTextBox.AppendText("--------------------------------------" + vbNewLine)
        Dim start As TimeSpan
        Dim duration As TimeSpan

        ' The whole Exelist is scanned once per vane, so vanes outside 1 to 90 never appear.
        For vane As Integer = 1 To 90
            Dim entries As Byte = 0
            For i = 0 To Exelist_Size - 1
                If vane = Exelist_vane(i) Then
                    entries = entries + 1
                    start = TimeSpan.FromSeconds(Exelist_time(i))
                    duration = TimeSpan.FromSeconds(Exelist_dur(i))
                    ' Only a vane's first row carries its number, or MV when it is the master
                    ' vane; later rows are indented to line up.
                    If entries = 1 Then
                        If Masterno = vane Then
                            Vanename = "   MV"
                        Else
                            Vanename = vane.ToString.PadLeft(5)
                        End If
                        Programm_RichTextBox.AppendText(vbCrLf)
                        Programm_RichTextBox.AppendText(Vanename)
                    Else
                        Programm_RichTextBox.AppendText("     ")
                    End If
                    Programm_RichTextBox.AppendText(entries.ToString.PadLeft(4) + start.ToString.PadLeft(11) + duration.ToString.PadLeft(11) + vbNewLine)

                End If
            Next i
        Next vane
        Programm_RichTextBox.AppendText(vbCrLf)
        Programm_RichTextBox.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' Lists each node's stored steps in the order Update_node_progsteps made them, placeholder
    ''' steps included after the real ones.
    ''' </summary>
    Public Sub view_list_per_Node()

        Dim start As TimeSpan
        Dim duration As TimeSpan
        Dim vaneno, node As Short
        Dim cnt, steps As Byte

        'Select a node and view execusion period - delay for every associated vane
        'Vane period into seconds, delay into hour:minutes
        Programm_RichTextBox.Visible = True
        Programm_RichTextBox.AppendText(vbCrLf)

        Programm_RichTextBox.AppendText("      ΠΡΟΓΡΑΜΜΑ ΑΝΑ ΚΟΜΒΟ      " + vbNewLine)
        Programm_RichTextBox.AppendText("ΚΟΜΒΟΣ ΒΗΜΑ ΒΑΝΑ   ΑΡΧΗ      ΔΙΑΡΚΕΙΑ " + vbNewLine)

        Programm_RichTextBox.AppendText("--------------------------------------" + vbNewLine)

        ' Nodes 1 to Maxnodes - 1 are listed.
        For node = 1 To Maxnodes - 1
            steps = Node_steps_stored(node)
            If steps = 0 Then Continue For
            ' Nodes whose first step is the 131070 placeholder have no real runs and are left out.
            If Node_Prg_time(node, 0) = 65535 * 2 Then Continue For
            For cnt = 0 To steps - 1
                vaneno = Node_Prg_Vanno(node, cnt)
                If Masterno = vaneno Then
                    Vanename = "    MV"
                Else
                    Vanename = vaneno.ToString.PadLeft(6)
                End If

                duration = TimeSpan.FromSeconds(Node_Prg_dur(node, cnt))
                start = TimeSpan.FromSeconds(Node_Prg_time(node, cnt))
                ' The node number is printed only on the first row of its block.
                If cnt = 0 Then
                    Programm_RichTextBox.AppendText(node.ToString.PadLeft(5))
                Else
                    Programm_RichTextBox.AppendText("     ")
                End If
                Programm_RichTextBox.AppendText((cnt + 1).ToString.PadLeft(4) + Vanename + start.ToString.PadLeft(12) + duration.ToString.PadLeft(11) + vbNewLine)

                Programm_RichTextBox.ScrollToCaret()
            Next
            Programm_RichTextBox.AppendText(vbCrLf)
        Next
    End Sub
    ''' <summary>
    ''' Prints Exelist in its own order, which is program by program, not sorted by start time. It
    ''' marks with "#" any vane with no local slot, any duration over 32400 s (9 h) or under 20 s,
    ''' and any start earlier than the latest start already printed.
    ''' </summary>
    Public Sub view_list_per_time()

        'Print programm sorted by time
        Programm_RichTextBox.Visible = True
        Programm_RichTextBox.AppendText("                  ΑΝΑΛΥΤΙΚΟ ΠΡΟΓΡΑΜΜΑ " + vbNewLine)
        Programm_RichTextBox.AppendText(" ΟΜ. ΜΑΖΙ ΒΑΝΑ ΚΑΘΕ ΠΟΤΕ    ΑΡΧΗ      ΔΙΑΡΚΕΙΑ    ΤΕΛΟΣ " + vbNewLine)
        Programm_RichTextBox.AppendText("---------------------------------------------------------" + vbNewLine)

        Dim vane, n, group, vnode, slot As Short
        Dim dur As Integer
        Dim Sminlong, Sminlast As Long
        Dim start, duration As TimeSpan
        Dim Sminstr, Xminstr, Fminstr As String
        Dim Every, Day As Byte

        Sminlast = 0
        For x = 0 To Exelist_Size - 1

            Sminlong = Exelist_time(x)
            vane = Exelist_vane(x)
            dur = Exelist_dur(x)
            group = Exelist_Group(x)
            n = Exelist_Mult(x)
            Every = Exelist_Every(x)
            Day = Exelist_Day(x)

            duration = TimeSpan.FromSeconds(dur)
            start = TimeSpan.FromSeconds(Sminlong)

            vnode = vanepar(vane).Vnode
            slot = vnode Mod 10
            Xminstr = " "
            Sminstr = " "
            Fminstr = " "

            ' Slot 0 means the vane's Vnode is a multiple of 10, so it maps to no local vane 1 to
            ' 4.
            If slot = 0 Then
                Sminstr = "#"
                ' SelectionColor set before AppendText colors the appended row; it is reset to
                ' black after each row.
                Programm_RichTextBox.SelectionColor = Color.Red
            End If

            If dur > 32400 Or dur < 20 Then
                Xminstr = "#"
                Programm_RichTextBox.SelectionColor = Color.Red
            End If
            'Check for collitions - start time earlier than the previous one
            If Sminlong >= Sminlast Then
                ' Sminlast keeps the latest start so far, so the collision check compares with
                ' that maximum, not only with the row just above.
                Sminlast = Sminlong
            Else
                Fminstr = "#"
                Programm_RichTextBox.SelectionColor = Color.Red
            End If

            If Masterno = vane Then
                Vanename = "  MV"
            Else
                Vanename = vane.ToString.PadLeft(4)
            End If
            ' The last column is start plus duration, the run's end time.
            Programm_RichTextBox.AppendText(group.ToString.PadLeft(3) + " |" + n.ToString.PadLeft(2) + " |" + Vanename + Sminstr + "|" + Every.ToString.PadLeft(3) + " |" + Day.ToString.PadLeft(3) + " |" + start.ToString.PadLeft(10) + Fminstr + "|" + _
            duration.ToString.PadLeft(9) + Xminstr + "|" + (duration + start).ToString.PadLeft(10) + vbNewLine)

            Programm_RichTextBox.ScrollToCaret()
            Programm_RichTextBox.SelectionColor = Color.Black
        Next
    End Sub

    ''' <summary>
    ''' The re-send handler resets both counters to 0, so every node starts again from step 0 with
    ''' freshly rebuilt lists. The plain send menu instead resumes from each node's verified count
    ''' without rebuilding.
    ''' </summary>
    Private Sub ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem.Click

        Dim node As Byte
        For node = 1 To Maxnodes
            Node_steps_transmited(node) = 0
            Node_steps_verified(node) = 0
        Next
        Call Make_exelist()
        Call Update_node_progsteps()
        Send_programm()

    End Sub

    Private Sub Send_programm_MenuItem_Click(sender As Object, e As EventArgs) Handles Send_programm_MenuItem.Click

        Send_programm()

    End Sub

    Private Sub ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ΑΠΟΣΤΟΛΗΠΟΣΟΣΤΩΝΔΙΑΡΚΕΙΑΣToolStripMenuItem.Click

        Send_Percents()

    End Sub

    Private Sub Time_Sync_ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Time_Sync_ToolStripMenuItem.Click

        Send_Time_RFS = 2
        MessageBox.Show("Εστάλη εντολή επανεκκίνησης προγραμμάτων")

    End Sub

    ''' <summary>
    ''' Starts a program send: builds the status grid (row 0 is the header) and arms the scheduler
    ''' with Send_mode 1.
    ''' </summary>
    Private Sub Send_programm()
        Dim node As Byte
        Send_progarm_panel.Visible = True
        Programm_RichTextBox.Visible = False
        Send_exit_Button.Enabled = False
        Prog_timout = 0
        Create_Node_row(0, 0, 4)
        boxA(0).Text = "NODE"
        boxB(0).Text = "STEPS"
        boxC(0).Text = "SEND"
        boxD(0).Text = " OK "

        Send_panel_title.Text = "ΑΠΟΣΤΟΛΗ ΠΡΟΓΡΑΜΜΑΤΟΣ"

        Dim cnt As Byte = 0
        For node = 1 To Maxnodes
            ' Only nodes with Node_ComTimeout above 0 get a row and state 1; the others get state
            ' 0, and the scheduler ignores them.
            If Node_ComTimeout(node) > 0 Then
                ' Setting transmitted back to verified makes sending resume after the last
                ' acknowledged step.
                Node_steps_transmited(node) = Node_steps_verified(node)
                Node_state(node) = 1
                cnt = cnt + 1
                Create_Node_row(node, cnt, 4)
                boxA(node).Text = node
                boxB(node).Text = Node_steps_stored(node)
                boxC(node).Text = Node_steps_transmited(node)
                boxD(node).Text = Node_steps_verified(node)
            Else
                Node_state(node) = 0   'Disconnected
            End If
        Next

        ' Node_cnt 0 makes the round robin begin at node 1; with no responding node the panel is
        ' hidden and nothing is sent.
        If cnt > 0 Then
            Node_cnt = 0
            Send_mode = 1   'Send programm
        Else
            Send_progarm_panel.Visible = False
        End If

    End Sub


    ''' <summary>
    ''' Sends one packet per call, to the next node after Node_cnt that is in state 1 and still has
    ''' unverified steps. Nodes in state 2 are skipped until their ACK arrives.
    ''' </summary>
    Private Sub Send_programm_Scheduler()
        Dim node As Short
        Dim running As Byte
        For node = 1 To Maxnodes

            ' Node_cnt cycles 1 to Maxnodes - 1 and continues from where the last call stopped, so
            ' nodes take turns.
            If Node_cnt = Maxnodes - 1 Then Node_cnt = 0
            Node_cnt = Node_cnt + 1
            If Node_state(Node_cnt) = 1 Then

                If Node_steps_stored(Node_cnt) > Node_steps_verified(Node_cnt) Then
                    Call Send_NodeRec(Node_cnt)
                    Last_Dest = Node_cnt
                    Prog_timout = 0
                    Exit Sub   'Exit Sub after Send to Node
                End If
            End If
        Next

        running = 0
        For node = 1 To Maxnodes
            ' Sending counts as finished only when no connected node has stored steps beyond its
            ' verified count.
            If Node_state(node) > 0 And Node_steps_stored(node) > Node_steps_verified(node) Then running = 1
        Next
        If running = 0 Then
            Send_mode = 0   'Send complete
            remove_Node_boxes()
            Send_progarm_panel.Visible = False
            ' When durations were not scaled by percent into the steps, the percents are sent
            ' right after the program.
            If Not Percent_method_CheckBox.Checked Then Call Send_Percents()
        Else    'Not complete
            ' Prog_timout is reset at each send, so this enables the exit button only after 20
            ' counts pass without a packet going out.
            If Prog_timout > 20 Then
                Send_exit_Button.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Marks the node just sent to as waiting for ACK and shows its transmitted count.
    ''' </summary>
    Private Sub Last_program_Send()
        If boxC(Last_Dest).Text IsNot Nothing Then boxC(Last_Dest).Text = Node_steps_transmited(Last_Dest)  'Put Total Steps grid
        Node_state(Last_Dest) = 2  'waiting ACK  for current
    End Sub
    Private Sub Last_program_Nsend()

    End Sub

    ''' <summary>
    ''' An ACK confirms the whole last packet: verified catches up with transmitted, and the node
    ''' becomes eligible for its next packet.
    ''' </summary>
    Private Sub Send_program_Ack(ByVal N As Byte)

        Node_steps_verified(N) = Node_steps_transmited(N)
        If boxD(N) IsNot Nothing Then boxD(N).Text = Node_steps_verified(N)  'put Ok to send grid
        Node_state(N) = 1  'mark send

        If sec_cnt < (Trans_Rate - 1) Then sec_cnt = Trans_Rate - 1

    End Sub

    Private Sub Send_program_Nack(ByVal node As Byte)

    End Sub

    ''' <summary>
    ''' Builds one 26-byte packet: a 6-byte header plus up to 4 steps of 5 bytes, starting at the
    ''' node's verified step. Unused step slots stay 255 from the clearing loop.
    ''' </summary>
    Private Sub Send_NodeRec(ByVal Node As Byte)
        Dim j, v As Integer
        Dim a, v1, v2, n, cnt, stsp, stst As Byte
        Dim start As Integer
        Dim action As Byte = 0
        Dim Every, Day As Byte

        stsp = Node_steps_verified(Node)
        stst = Node_steps_stored(Node)
        If stst = stsp Then Exit Sub    'do not send ready nodes
        'Send packet with specific Node
        cnt = (stsp + 4) / 4
        For j = 0 To 30
            TXbuff(j) = 255        'Clear TX buffer    
        Next
        TXbuff(0) = 3
        TXbuff(1) = &H18    'Function code
        TXbuff(2) = 0
        TXbuff(3) = Node    'Node no
        TXbuff(4) = 0       'Msgno
        ' Packet number is (verified + 4) / 4: verified 0, 4 and 8 give packets 1, 2 and 3.
        TXbuff(5) = cnt     'Packet no
        j = 6
        ' At most 4 steps, fewer on the last packet.
        action = stsp + 4
        If action > stst Then action = stst
        For n = stsp To action - 1
            ' Times and durations go out in 2-second units so a day fits in 16 bits; a .5 quotient
            ' rounds to even (601/2 gives 300).
            v = Node_Prg_dur(Node, n) / 2
            start = Node_Prg_time(Node, n) / 2
            a = Node_Prg_vane(Node, n) - 1
            ' The halved placeholder duration 16383 is sent as 65535.
            If v = 16383 Then
                v = 65535
            Else
                ' Low 2 bits hold local vane minus 1 and the rest the halved duration: 600 s on
                ' vane 3 gives 300*4+2 = 1202, sent as 178 then 4.
                v = v * 4 + a
            End If
            v1 = v And &HFFL              'Low byte
            v2 = (v And &HFF00L) / 256    'High byte
            TXbuff(j + 0) = v1
            TXbuff(j + 1) = v2
            TXbuff(j + 2) = start And &HFFL    'Low byte
            TXbuff(j + 3) = (start And &HFF00L) / 256      'High byte
            Day = Node_Prg_day(Node, n)
            Every = Node_Prg_Every(Node, n)
            ' Day fills the low nibble and Every the high one: Day 3, Every 2 gives 35.
            TXbuff(j + 4) = (Day + Every * 16) And 255      'Day + period * 16
            j = j + 5
        Next

        ' After the loop n equals the first step not sent, which becomes the new transmitted
        ' count.
        Node_steps_transmited(Node) = n     'Update control array Transmited Steps
        ' 128 flags the node's last packet; 64 is added when this node owns the master vane.
        If stst = n Then TXbuff(5) = cnt + 128  'Last step of program 
        action = vanepar(Masterno).Vnode \ 10
        If Node = action Then TXbuff(5) = TXbuff(5) + 64
        Call sent_TXbuff(26)    'Send TXbuff to serial port
        Call Rtb2_TXbuff(26)    'Show in RichTextBox2 what sends
    End Sub
    ''' <summary>
    ''' Starts a percent send; here the grid holds the progress: B is the number of programs to
    ''' send, C the send pointer and D the acknowledged pointer.
    ''' </summary>
    Private Sub Send_Percents()
        Dim node As Byte
        Send_progarm_panel.Visible = True
        Programm_RichTextBox.Visible = False
        Send_exit_Button.Enabled = False
        Prog_timout = 0
        Create_Node_row(0, 0, 4)
        boxA(0).Text = "NODE"
        boxB(0).Text = "STEPS"
        boxC(0).Text = "SEND"
        boxD(0).Text = " OK "

        Send_panel_title.Text = "ΑΠΟΣΤΟΛΗ ΠΟΣΟΣΤΩΝ"

        Dim cnt As Byte = 0
        For node = 1 To Maxnodes
            If Node_ComTimeout(node) > 0 Then
                cnt = cnt + 1
                Node_state(node) = 1
                Create_Node_row(node, cnt, 4)
                boxA(node).Text = node
                boxB(node).Text = Wprograms.Count
                boxC(node).Text = 0
                boxD(node).Text = 0
            Else
                Node_state(node) = 0   'Disconnected
            End If
        Next

        If cnt > 0 Then
            Node_cnt = 0
            Send_mode = 3   'Send percents
        Else
            Send_progarm_panel.Visible = False
        End If


    End Sub
    ''' <summary>
    ''' Sends one percent packet per call, round robin like the program scheduler, to a state-1 node
    ''' whose acknowledged pointer (D) is still below its total (B).
    ''' </summary>
    Private Sub Send_Percents_Scheduler()
        Dim node As Short
        Dim running As Byte

        For node = 1 To Maxnodes

            If Node_cnt = Maxnodes - 1 Then Node_cnt = 0
            Node_cnt = Node_cnt + 1
            If boxB(Node_cnt) IsNot Nothing Then
                ' Int of the grid texts; a node is pending while B exceeds D.
                If Int(boxB(Node_cnt).Text) > Int(boxD(Node_cnt).Text) Then

                    If Node_state(Node_cnt) = 1 Then
                        Call Send_PercRec(Node_cnt)
                        Last_Dest = Node_cnt
                        Prog_timout = 0
                        Exit Sub   'Exit Sub after Send to Node
                    End If
                End If
            End If
        Next
        running = 0
        For node = 1 To Maxnodes
            If boxB(node) IsNot Nothing Then
                If Int(boxB(node).Text) > Int(boxD(node).Text) Then running = 1
            End If
        Next
        If running = 0 Then
            Send_mode = 0   'Send complete
            remove_Node_boxes()
            Send_progarm_panel.Visible = False
        Else    'Not complete
            If Prog_timout > 20 Then
                Send_exit_Button.Enabled = True
            End If
        End If


    End Sub
    ''' <summary>
    ''' Stores the end pointer of the packet just sent in column C, so the next packet starts there,
    ''' and waits for ACK.
    ''' </summary>
    Private Sub Last_percent_Send()
        boxC(Last_Dest).Text = Node_Temp(Last_Dest) 'Write External pointer to screen
        Node_state(Last_Dest) = 2  'waiting ACK  for current
    End Sub
    ''' <summary>
    ''' The ACK copies C into D, moving the acknowledged pointer forward by the packet just
    ''' confirmed.
    ''' </summary>
    Private Sub Send_percent_Ack(ByVal N As Byte)

        boxD(N).Text = boxC(N).Text  'put Ok to send grid
        If sec_cnt < (Trans_Rate - 1) Then sec_cnt = Trans_Rate - 1
        Node_state(N) = 1  'mark ready for  send

    End Sub
    Private Sub Send_percent_Nack(ByVal N As Byte)

    End Sub

    ''' <summary>
    ''' Builds a 26-byte percent packet: header, current time of day in 2-second units, then up to 6
    ''' records of halved start time (2 bytes) and duration percent (1 byte), starting at the
    ''' pointer in column C.
    ''' </summary>
    Public Sub Send_PercRec(ByVal N As Byte)
        Dim i As Byte = 0
        Dim start, time_now As Integer
        Dim stsp, subsize, cnt, action As Byte
        Dim time As String

        For j = 0 To 30
            TXbuff(j) = 255        'Clear TX buffer
        Next

        time = TimeOfDay.ToString("HH:mm:ss")
        time_now = GetSecs(time)
        If time_now > 0 Then time_now = time_now / 2

        subsize = Wprograms.Count
        stsp = boxC(N).Text    'run point
        action = stsp + 6
        ' Example with 10 programs: the first packet covers 0 to 5 with byte 5 = 0; the second
        ' starts at 6, is cut at 10 and sends byte 5 = 6+128 = 134 as the last-packet flag.
        If action >= subsize Then
            action = subsize
            i = stsp + 128
        Else
            i = stsp
        End If
        TXbuff(0) = 3   'ADR
        TXbuff(1) = &H18    'FUC
        TXbuff(2) = 0   'ADRH
        TXbuff(3) = N   'ADRL

        ' Byte 4 is 1 here, where program packets carry 0.
        TXbuff(4) = 1                   'id data  
        TXbuff(5) = i                   'no 
        TXbuff(6) = time_now And &HFFL   'low byte  time now
        TXbuff(7) = (time_now And &HFF00L) / 256     'high byte
        i = 8

        ' Node_Temp keeps the end pointer until Last_percent_Send moves it into column C.
        Node_Temp(N) = action   'copy External pointer

        For cnt = stsp To action - 1
            start = GetSecs(Wprograms(cnt).time.ToString("HH:mm:ss")) / 2
            TXbuff(i + 0) = start And &HFFL    'Low byte
            TXbuff(i + 1) = (start And &HFF00L) / 256       'High byte
            TXbuff(i + 2) = Wprograms(cnt).Dperc    'Duration percent
            i = i + 3
        Next

        Call sent_TXbuff(26)
        Call Rtb2_TXbuff(26)

    End Sub
    ''' <summary>
    ''' Starts a vane parameter send with a three-column grid; progress is kept only as the "OK"
    ''' text in column C, and Send_mode 2 arms the scheduler.
    ''' </summary>
    Private Sub Start_Send_Vane_param()


        Dim node As Byte
        Send_progarm_panel.Visible = True
        Programm_RichTextBox.Visible = False
        Send_exit_Button.Enabled = False
        Prog_timout = 0
        Create_Node_row(0, 0, 3)
        boxA(0).Text = "NODE"
        boxB(0).Text = "SEND"
        boxC(0).Text = " OK "
        Send_panel_title.Text = "ΡΥΘΜΙΣΕΙΣ ΒΑΝΩΝ"
        Dim cnt As Byte = 0
        For node = 1 To Maxnodes
            If Node_ComTimeout(node) > 0 Then
                Node_state(node) = 1
                cnt = cnt + 1
                Create_Node_row(node, cnt, 3)
                boxA(node).Text = node
                boxB(node).Text = " "
                boxC(node).Text = " "
            Else
                Node_state(node) = 0   'Disconnected
            End If
        Next

        If cnt > 0 Then
            Node_cnt = 0
            Send_mode = 2   'Send vane parameters
        Else
            Send_progarm_panel.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Sends one vane parameter packet per call to the next state-1 node not yet marked OK, and
    ''' finishes when every row shows OK.
    ''' </summary>
    Private Sub Send_vane_parameters_Scheduler()
        Dim node As Short
        Dim running As Byte

        For node = 1 To Maxnodes
            If Node_cnt = Maxnodes - 1 Then Node_cnt = 0
            Node_cnt = Node_cnt + 1
            If Node_state(Node_cnt) = 1 Then
                If boxC(Node_cnt).Text <> "OK" Then
                    Call Send_Vane_param(Node_cnt)
                    Last_Dest = Node_cnt
                    Prog_timout = 0
                    Exit Sub   'Exit Sub after Send to Node
                End If
            End If
        Next
        running = 0
        For node = 1 To Maxnodes
            If boxB(node) IsNot Nothing Then
                If boxC(node).Text <> "OK" Then running = 1
            End If
        Next
        If running = 0 Then
            Send_mode = 0   'Send complete
            remove_Node_boxes()
            Send_progarm_panel.Visible = False
        Else    'Not complete
            If Prog_timout > 20 Then
                Send_exit_Button.Enabled = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Marks the node as sent in column B and waits for its ACK.
    ''' </summary>
    Private Sub Last_vane_par_Send()
        If boxC(Last_Dest) IsNot Nothing Then boxB(Last_Dest).Text = " # "    'Write External pointer to screen
        Node_state(Last_Dest) = 2  'waiting ACK  for current
    End Sub

    ''' <summary>
    ''' The OK mark is written only while the panel is shown; the node returns to state 1 in either
    ''' case.
    ''' </summary>
    Private Sub Send_vane_par_Ack(ByVal N As Byte)
        If Send_progarm_panel.Visible Then
            If boxC(N) IsNot Nothing Then
                boxC(N).Text = "OK"  'put Ok to send grid
            End If
        End If
        Node_state(N) = 1  'mark ready for  send

    End Sub
    Private Sub Send_vane_par_Nack(ByVal N As Byte)

    End Sub

End Class
