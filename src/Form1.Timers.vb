' Two timers drive the serial link to a base unit. Timer1 collects one frame per tick from
' SerialPort1 into RXbuff and dispatches on its first byte to handlers for text lines,
' stored-record frames, neighbour lists, acknowledgements and node reports, which update vanepar,
' the per-node arrays and the on-screen controls. Timer2 runs each second: it counts down the
' timeouts that Timer1 sets, triggers periodic node logs, and either sends one pending packet or
' time message per tick when Send_mode is 0, or calls the scheduler for the active mode. Send_time
' builds the time message in TXbuff. Do_Vanelog and Vane_log_next append to a monthly text log
' that List_Vanelog reads back filtered by vane.
Imports System.IO
Imports System.IO.Ports
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads bytes until a timeout, until the expected length is reached or until RXbuff is full.
    ''' The length comes from the header: a frame starting with "&amp;" ends at a line feed; for "f"
    ''' the sixth byte, if below 80, gives Datalen = byte + 5; for any other first byte the second
    ''' byte gives Datalen = byte + 1. Example: a second byte of 20 sets Datalen to 21, and reading
    ''' stops once dpnt reaches 22, so 22 bytes are kept.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '               READ DATA FROM BASE 
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim i As Int16

        ' With the port closed nothing is read and RXbuff keeps the previous frame.
        If SerialPort1.IsOpen = False Then Exit Sub

        ' Datalen starts at 80, so a frame whose length byte is 80 or more is read up to 81 bytes
        ' or until a timeout.
        Datalen = 80 ' default
        dpnt = 0
        newdat = 0

LOOP1:

        Try
            ' ReadByte waits up to the port's read timeout, and a timeout is the normal end of a
            ' frame.
            Data = SerialPort1.ReadByte
        Catch ex As System.TimeoutException
            GoTo STOP1
        End Try

        ' The byte is stored before dpnt is incremented, so dpnt always equals the number of bytes
        ' held.
        RXbuff(dpnt) = Data
        dpnt = dpnt + 1
        newdat = 1

        ' This test runs again after every byte, so "dpnt = 6" means the byte just stored at index
        ' 5, and "dpnt = 2" means the one at index 1.
        Select Case RXbuff(0)
            Case Is = Asc("&")
                If Data = Asc(vbLf) Then GoTo STOP1
            Case Is = Asc("f")
                If Data < 80 And dpnt = 6 Then Datalen = Data + 5
            Case Else
                If Data < 80 And dpnt = 2 Then Datalen = Data + 1
        End Select
        ' Stops when the count passes Datalen, or before the next store would run past the end of
        ' RXbuff.
        If dpnt > Datalen Or dpnt >= RXbuff.Length Then GoTo STOP1
        GoTo LOOP1

STOP1:
        ' newdat is still 0 only when the very first read timed out, meaning nothing arrived on
        ' this tick.
        If newdat = 0 Then Exit Sub
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '               write out all  good data
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If RXbuff(1) < 90 Then
            If RXbuff(0) <> Asc("&") Then
                ' Every frame except a text line is echoed with Datalen + 1 bytes, which for "f"
                ' frames comes to the length byte + 6.
                Rtb2_RXbuff(Datalen + 1)
            End If
        End If


        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '               print text line
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If RXbuff(0) = Asc("&") Then

            ' Decodes the dpnt bytes received, including the closing line feed, as UTF-8 text.
            message = System.Text.Encoding.UTF8.GetString(RXbuff, 0, dpnt)

            Test_text(message)
            If Test_Mode_CheckBox.Checked Then RichTextBox2.ScrollToCaret()
            ' The third character of the text line picks the reaction. "N" and "S" continue the
            ' sender family selected by Send_mode; any other character is only displayed.
            Mesgid = Convert.ToChar(RXbuff(2))
            Select Case Mesgid
                Case Is = "N"c
                    Select Case Send_mode
                        Case Is = 1
                            Last_program_Nsend()
                    End Select
                Case Is = "S"c
                    Select Case Send_mode
                        Case Is = 1
                            Last_program_Send()
                        Case Is = 2
                            Last_vane_par_Send()
                        Case Is = 3
                            Last_percent_Send()
                    End Select
            End Select
            ' Returning here keeps text lines out of the node-addressed handling below, which
            ' treats byte 3 as a node number.
            Exit Sub
        End If
        ''''''''''''''''''''''''''''''''''''''''''''
        '      data frames
        '''''''''''''''''''''''''''''''''''''''''''''

        If RXbuff(0) = Asc("f") Then
            ' In an "f" frame, byte 7 holds the node number and bytes 8-9 hold a little-endian
            ' count that is shown minus one. Example: bytes 5 and 1 give 261, which is shown as
            ' 260.
            N = RXbuff(7)

            Stored_Records_textbox.Text = RxbuffLH(8) - 1
            Stored_Records_textbox.Visible = True
            ' Timer2 decrements this once per tick and hides the box when it reaches zero, so the
            ' box stays visible for 20 ticks.
            Stored_Records_textbox_timeout = 20

            If N < Maxnodes Then

                ' Four vane records of 5 bytes each start at index 12: a status/alarm byte, a
                ' little-endian duration, then a little-endian lit value. For i = 2 they sit at
                ' 22, 23-24 and 25-26, and the last record ends at index 31.
                For i = 0 To 3
                    V = Node_vane(N, i + 1)
                    ' The low nibble is the status and the high nibble is the alarm. Example: &H95
                    ' gives status 5 and alarm 9; the division by &H10 is exact because the masked
                    ' value is a multiple of 16.
                    status = RXbuff((12 + i * 5)) And &HF
                    Alarm = (RXbuff(12 + i * 5) And &HF0) / &H10
                    ' The raw duration is doubled, so a raw 150 is stored as 300.
                    vanepar(V).Vdur_C = RxbuffLH(13 + i * 5) * 2
                    vanepar(V).Vlit_C = RxbuffLH(15 + i * 5)
                    vanepar(V).Vstatus = status
                    ' The previous alarm is kept before it is overwritten, so the logging test
                    ' below can see whether it changed.
                    Last_Alarm = vanepar(V).Valarm
                    vanepar(V).Valarm = Alarm
                    ' On status 1 the current duration is saved as Vdur_S, and Do_Vanelog later
                    ' subtracts the current duration from it to work out the ratio.
                    If status = 1 Then vanepar(V).Vdur_S = vanepar(V).Vdur_C
                    Thismonth = Month(Now)
                    Thisday = Microsoft.VisualBasic.DateAndTime.Day(Now)
                    Logday = RXbuff(1)
                    ' The log timestamp combines the frame's day byte, the PC's current month and
                    ' the frame's time. Example: a day byte of 7 and a raw 18000 give 36000 s,
                    ' written as "07-MM 10:00:00".
                    log_tim = TimeSpan.FromSeconds(RxbuffLH(2) * 2)
                    vanepar(V).Log_time = Format(Logday, "00") & "-" & Format(Thismonth, "00") & " " & log_tim.ToString
                    If Test_Mode_CheckBox.Checked Then
                        RichTextBox2.AppendText((i + 1) & ("  Dur=") & vanepar(V).Vdur_C.ToString.PadLeft(3) & ("  Lit=") & vanepar(V).Vlit_C.ToString.PadLeft(3) & ("  Stat=") & status.ToString.PadLeft(2) & (".") & Alarm.ToString & vbCrLf)
                        RichTextBox2.ScrollToCaret()
                    End If

                    ' A record with status 8 or above is skipped when its alarm has not changed;
                    ' every other record is logged.
                    If status >= 8 And Last_Alarm = Alarm Then GoTo LD2
                    Do_Vanelog(V)
LD2:
                Next
            End If
            Exit Sub
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''
        '           Base neighbourgh Update
        '''''''''''''''''''''''''''''''''''''''''''''''

        If RXbuff(0) = Asc("Y") Then
            ' A "Y" frame holds triplets from index 2, where each triplet's second and third bytes
            ' are a neighbour node and its signal value, stored in row 1. Entries whose node
            ' number is Maxnodes or above are dropped without using a slot.
            nbn = 0

            Test_text("N01")
            Dim Nn As Byte
            Dim Ns As Byte
            For i = 2 To dpnt - 1 Step 3
                ' Both guards keep i + 2 inside RXbuff and nbn inside the second dimension of both
                ' neighbour arrays.
                If i + 2 >= RXbuff.Length Then Exit For
                If nbn > Math.Min(Node_nb.GetUpperBound(1), Node_rs.GetUpperBound(1)) Then Exit For
                Nn = RXbuff(i + 1)
                Ns = RXbuff(i + 2)
                If Nn < Maxnodes Then

                    Test_text("  " & Nn.ToString())
                    Test_text("=" & Ns.ToString())
                    Node_nb(1, nbn) = Nn
                    Node_rs(1, nbn) = Ns

                    nbn = nbn + 1
                End If
            Next
            Test_text(vbCr & vbLf)
            If Test_Mode_CheckBox.Checked Then
                RichTextBox2.ScrollToCaret()
            End If

            ' The remaining slots up to 12 get node 0, so no entry survives from a longer earlier
            ' list. Readers such as the test listing treat node 0 as empty, and Node_rs is left as
            ' it was.
            While nbn <= 12
                Node_nb(1, nbn) = 0
                nbn = nbn + 1
            End While

            Exit Sub
        End If


        ' All remaining frame types address a node in byte 3, and out-of-range numbers are
        ' rejected before any per-node array is indexed.
        N = RXbuff(3)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '               Delivery acknoledgment
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


        If N >= Maxnodes Then Exit Sub

        ' First bytes 80, 81 and 82 are handled here; any other value is ignored.
        Select Case RXbuff(0)

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '               positive acknowledge
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Case Is = 80
                ' Restarts the node's communication timeout and marks its box. Timer2 turns the
                ' box back to SkyBlue when that timeout runs out.
                Show_node_active(N)
                ' The acknowledgement goes to the sender family active in Send_mode; in mode 0 it
                ' is only shown.
                Select Case Send_mode
                    Case Is = 1
                        Send_program_Ack(N)
                    Case Is = 2
                        Send_vane_par_Ack(N)
                    Case Is = 3
                        Send_percent_Ack(N)
                End Select

                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '               negative acknowledge
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Case Is = 81
                Show_node_active(N)
                Select Case Send_mode
                    Case Is = 1
                        Send_program_Nack(N)
                    Case Is = 2
                        Send_vane_par_Nack(N)
                    Case Is = 3
                        Send_percent_Nack(N)
                End Select
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'request to send data
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Case Is = 82
                Show_node_active(N)

                ' Byte 7 selects one of four report sub-types, 0 to 3.
                Select Case RXbuff(7)
                    Case Is = 0
                        ' The big-endian value at bytes 4-5 is scaled by 1.25 and shown with two
                        ' decimals. Example: bytes 1 and 0 give 256, shown as 320.00.
                        age = RxbuffHL(4) * 1.25
                        ' Timer2 counts this down by one per tick and clears the node's neighbour
                        ' list at zero, so the list expires after 600 ticks without a refresh.
                        Node_netimeout(N) = 600
                        Test_text(N.ToString & (" ") & Format(age, "0.00"))

                        nbn = 0

                        ' Uses the same triplet layout as the "Y" frame, but starts at index 8,
                        ' stores into the node's own row and does not filter by Maxnodes.
                        For i = 8 To dpnt - 1 Step 3
                            If i + 2 >= RXbuff.Length Then Exit For
                            If nbn > Math.Min(Node_nb.GetUpperBound(1), Node_rs.GetUpperBound(1)) Then Exit For
                            Test_text("  " & RXbuff(i + 1).ToString)
                            Test_text("=" & RXbuff(i + 2).ToString)
                            Node_nb(N, nbn) = RXbuff(i + 1)
                            Node_rs(N, nbn) = RXbuff(i + 2)
                            nbn = nbn + 1
                        Next
                        Test_text(vbCr & vbLf)
                        If Test_Mode_CheckBox.Checked Then
                            RichTextBox2.ScrollToCaret()
                        End If

                        While nbn <= 12
                            Node_nb(N, nbn) = 0
                            nbn = nbn + 1
                        End While

                        ' Asks Timer2 to redraw the network view once more than 2 ticks have
                        ' passed since the last redraw.
                        Refresh_Req = 1

                    ' Sub-type 1 carries four vane records in the same 5-byte layout as the "f"
                    ' frame, but starting at index 8.
                    Case Is = 1

                        Show_node_active(N)
                        Test_text(N & (" Bat ") & Node_battery(N) & vbCr & vbLf)

                        ' The first pass resets all four vanes to green and white, so the second
                        ' pass only needs to change colours for particular statuses.
                        For i = 0 To 3

                            V = Node_vane(N, i + 1)
                            If Vane(V) Is Nothing = False Then
                                Vane(V).BackColor = Color.LimeGreen
                                Vlit(V).BackColor = Color.White
                                VDur(V).BackColor = Color.White

                            End If
                        Next
                        For i = 0 To 3

                            V = Node_vane(N, i + 1)
                            status = RXbuff((8 + i * 5)) And &HF
                            Alarm = (RXbuff(8 + i * 5) And &HF0) / &H10
                            vanepar(V).Vdur_C = RxbuffLH(9 + i * 5) * 2
                            vanepar(V).Vlit_C = RxbuffLH(11 + i * 5)
                            vanepar(V).Vstatus = status
                            ' Unlike the "f" frame, the timestamp here is the PC clock in "dd/MM
                            ' HH:mm:ss" form.
                            vanepar(V).Log_time = DateTime.Now.ToString("dd/MM HH:mm:ss")
                            ' Only alarm bits 4 and 8 are stored; the full alarm nibble is still
                            ' used for the skip test and the colours below.
                            vanepar(V).Valarm = Alarm And 12

                            ' Logging is skipped only when status bit 8 and alarm bit 1 are both
                            ' set.
                            If (status And 8) <> 0 Then
                                If (Alarm And 1) <> 0 Then
                                    GoTo LB4
                                End If
                            End If
                            Do_Vanelog(V)
LB4:
                            If Vane(V) Is Nothing = False Then
                                ' Statuses 0, 2, 6, 10 and 14 restore the normal colours, with
                                ' Gold for the master vane; 9 and 13 turn coral; 1 and 5 turn
                                ' coral and also clear the alarm and save the start duration. Any
                                ' other status keeps the colours from the first pass.
                                Select Case status
                                    Case 0, 2, 6, 10, 14
                                        If V = Masterno Then
                                            Vane(V).BackColor = Color.Gold
                                        Else
                                            Vane(V).BackColor = Color.LimeGreen
                                        End If

                                        Vlit(V).BackColor = Color.White
                                        VDur(V).BackColor = Color.White
                                    Case 9, 13
                                        Vane(V).BackColor = Color.Coral
                                    Case 1, 5
                                        Vane(V).BackColor = Color.Coral
                                        vanepar(V).Valarm = 0
                                        vanepar(V).Vdur_S = vanepar(V).Vdur_C

                                End Select

                                ' Bit 8 is tested after bit 4, so pink wins when both bits are
                                ' set.
                                If (Alarm And 4) > 0 Then
                                    Vlit(V).BackColor = Color.LightGreen
                                End If
                                If (Alarm And 8) > 0 Then
                                    Vlit(V).BackColor = Color.LightPink
                                End If
                                Vlit(V).Text = vanepar(V).Vlit_C
                                ' Since Vdur_C is the raw value doubled, any raw value above 32760
                                ' is shown as "---".
                                If vanepar(V).Vdur_C > 65520 Then
                                    VDur(V).Text = "---"
                                Else
                                    VDur(V).Text = min_sec(vanepar(V).Vdur_C, "00")
                                End If
                            End If
                            If Test_Mode_CheckBox.Checked Then
                                RichTextBox2.AppendText(i + 1 & ("  Dur=") & vanepar(V).Vdur_C.ToString.PadLeft(3) & ("  Lit=") & vanepar(V).Vlit_C.ToString.PadLeft(3) & ("  Stat=") & status.ToString.PadLeft(2) & (".") & Alarm.ToString & ("/") & Last_Alarm.ToString() & ("-") & vanepar(V).Logrfs.ToString() & vbCrLf)
                                RichTextBox2.ScrollToCaret()
                            End If

                        Next


                    ' Sub-type 2 carries a little-endian status word at bytes 8-9. Its low 9 bits
                    ' are the battery value, shown divided by 100, and bits &H4000 and &H2000
                    ' raise logged messages. Example: &H2000 + 370 shows 3.7 and logs a CPU reset.
                    Case Is = 2
                        Show_node_active(N)
                        Node_netimeout(N) = 600
                        status = RxbuffLH(8)
                        Node_battery(N) = status And &H1FF

                        If Ninfo(N) Is Nothing = False Then
                            Vvalue = Node_battery(N) / 100

                            Ninfo(N).Text = Vvalue
                        End If


                        ' The node clock is the doubled value at bytes 10-11 plus the big-endian
                        ' value at bytes 4-5 divided by 8. Example: 18000 and 16 give 36002 s.
                        age = RxbuffHL(4) / 8
                        Node_RTC(N) = RxbuffLH(10) * 2 + age
                        Node_Next(N) = RxbuffLH(24) * 2
                        Node_Vers(N) = RXbuff(27)
                        Temp = Node_Next(N)
                        ' The clock is only checked when Node_Next is below 86300 or equals
                        ' 131070, which is a raw 65535 doubled. A difference of more than 5 s from
                        ' the PC's time of day sets Node_Rtcrfs to 1, and Timer2 then sends that
                        ' node a time message when idle.
                        If Temp < 86300 Or Temp = 131070 Then
                            Temp = GetSecs(Microsoft.VisualBasic.DateAndTime.TimeOfDay.ToString("HH:mm:ss"))
                            If Node_RTC(N) > Temp + 5 Or Node_RTC(N) < Temp - 5 Then
                                message = ("Node ") & N & (" Time adjust ") & Node_RTC(N) & (" / ") & Temp
                                Do_Node_text_log(message)
                                Test_text(message)
                                Node_Rtcrfs(N) = 1

                            End If
                        End If
                        If (status And &H4000) > 0 Then
                            message = "Node " & N & (" VANE ON/OFF ERROR")
                            RichTextBox2.AppendText(message & vbCrLf)
                            Do_Node_text_log(message)
                        End If
                        If (status And &H2000) > 0 Then
                            message = "Node " & N & (" CPU RESET")

                            RichTextBox2.AppendText(message & vbCrLf)
                            Do_Node_text_log(message)
                        End If
                        ' Six neighbour pairs (node, signal) are read from bytes 12 to 23, two
                        ' bytes each. They fill only slots 0 to 5, and higher slots are left as
                        ' they were.
                        i = 12
                        nbn = 0
                        While nbn < 6
                            Node_nb(N, nbn) = RXbuff(i + 0)
                            Node_rs(N, nbn) = RXbuff(i + 1)
                            i = i + 2
                            nbn = nbn + 1
                        End While
                        If Test_Mode_CheckBox.Checked Then
                            RichTextBox2.AppendText(N & (" Bat=") & Node_battery(N) & (" Next=") & TimeSpan.FromSeconds(Node_Next(N)).ToString.PadLeft(7) & (" Time=") & TimeSpan.FromSeconds(Node_RTC(N)).ToString.PadLeft(7) & (" Vers=") & RXbuff(27) & vbCrLf)
                            nbn = 0
                            While nbn < 6
                                If Node_nb(N, nbn) > 0 Then
                                    RichTextBox2.AppendText("Node " & Node_nb(N, nbn) & (" Rssi ") & Node_rs(N, nbn) & vbCrLf)
                                End If
                                nbn = nbn + 1
                            End While

                            RichTextBox2.ScrollToCaret()
                        End If
                        Refresh_Req = 1
                    ' Sub-type 3 holds four 3-byte entries from index 12: a little-endian time,
                    ' doubled into seconds, and a day byte.
                    Case Is = 3

                        message = ("Node ") & N & " " & vbCr & vbLf

                        For i = 0 To 3
                            V = Node_vane(N, i + 1)
                            Dim nexttime As Int32
                            Dim nextday As Byte
                            Dim Vnext As String
                            nexttime = RxbuffLH(12 + i * 3) * 2
                            nextday = RXbuff(14 + i * 3)
                            vanepar(V).Next_time = nexttime
                            vanepar(V).Next_day = nextday
                            ' Example: a raw time of 21600 gives 43200 s and, with day 1, " 1+
                            ' 12:00:00". Times of 86400 s or more print as "1.hh:mm:ss", and the
                            ' Replace turns the dot into a space. Day 99 shows "--- --:--"
                            ' instead.
                            Vnext = nextday.ToString.PadLeft(2) & "+ " & TimeSpan.FromSeconds(nexttime).ToString.PadLeft(10)

                            Vnext = Vnext.Replace(".", " ")
                            If nextday = 99 Then Vnext = "--- --:--"
                            vanepar(V).Next_descr = Vnext

                            If VNxt(V) IsNot Nothing Then VNxt(V).Text = Vnext
                            ' The node line is followed by one line for each of its vanes.
                            message = message & Vnext & vbCrLf
                        Next

                        If List_next_Vane.Checked = True Or Test_Mode_CheckBox.Checked = True Then
                            RichTextBox2.AppendText(message)
                            RichTextBox2.ScrollToCaret()
                        End If

                        ' The whole block, the node line plus the four vane lines, goes to the
                        ' monthly log whatever the display checkboxes say.
                        Vane_log_next(message)
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Loads the node's countdown with ComTimeout_value. Timer2 counts it down, keeps the periodic
    ''' node log running while it is above zero, and resets the box colour at zero.
    ''' </summary>
    Public Sub Show_node_active(N As Byte)
        Node_ComTimeout(N) = ComTimeout_value

        If node_Box(N) IsNot Nothing Then node_Box(N).BackColor = Color.LightPink

    End Sub
    ''' <summary>
    ''' Reads two bytes as big-endian, high byte first. Example: bytes 1 and 2 give 258, while
    ''' RxbuffLH reads the same bytes as 513.
    ''' </summary>
    Public Function RxbuffHL(Pnt As Byte) As Int32
        Return RXbuff(Pnt) * 256 + RXbuff(Pnt + 1)
    End Function
    Public Function RxbuffLH(Pnt As Byte) As Int32
        Return RXbuff(Pnt) + RXbuff(Pnt + 1) * 256
    End Function
    ''' <summary>
    ''' In test mode, prints the duration and lit values held for the node's four vanes, together
    ''' with the local stat and Alarm values.
    ''' </summary>
    Private Sub Test_list_Node_vanes_Data(N As Int16)
        Dim i As Int16
        Dim stat As Int16
        Dim Alarm As Int16
        If Test_Mode_CheckBox.Checked Then
            For a As Int32 = 0 To 3
                i = Node_vane(N, a + 1)
                RichTextBox2.AppendText(a + 1 & ("  Dur=") & vanepar(i).Vdur_C.ToString.PadLeft(3) & ("  Lit=") & vanepar(i).Vlit_C.ToString.PadLeft(3) & ("  Stat=") & stat.ToString.PadLeft(2) & (".") & Alarm.ToString & vbCrLf)
                RichTextBox2.ScrollToCaret()

            Next
        End If
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '               Timer2    -    each second activity 
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' Counts the first 120 ticks after start. At tick 15 it queues a broadcast time message
        ' with the NEXTRFS flag; at tick 120 it logs the start and schedules early node logs.
        ' After that the counter stops at 121.
        If start_delay < 121 Then
            start_delay = start_delay + 1
            If start_delay = 15 Then
                Send_Time_RFS = 3
            End If
            If start_delay = 120 Then
                Do_Node_text_log("WATERNET PROGRAMM START")
                do_log_now()
            End If
        End If
        ' Prog_timout counts up to 300 and stays there.
        If Prog_timout < 300 Then Prog_timout = Prog_timout + 1

        If Show_net.Checked Then
            Refresh_Time = Refresh_Time + 1
            ' Redraws when a request is pending and more than 2 ticks have passed, or
            ' unconditionally on the 11th tick.
            If (Refresh_Req = 1 And Refresh_Time > 2) Or Refresh_Time > 10 Then
                Refreshnet()
                Refresh_Time = 0
                Refresh_Req = 0
            End If
        End If

        If Stored_Records_textbox_timeout > 0 Then

            Stored_Records_textbox_timeout = Stored_Records_textbox_timeout - 1


            If Stored_Records_textbox_timeout = 0 Then

                Stored_Records_textbox.Visible = False

            End If

        End If

        For i As Int16 = 1 To Maxnodes

            If Node_netimeout(i) > 0 Then
                Node_netimeout(i) = Node_netimeout(i) - 1
                ' A node whose neighbour data was not refreshed within 600 ticks has all its
                ' Node_nb slots 0 to 12 cleared.
                If Node_netimeout(i) = 0 Then
                    nbn = 0
                    While nbn <= 12
                        Node_nb(i, nbn) = 0
                        nbn = nbn + 1
                    End While


                End If


            End If

            If Node_ComTimeout(i) > 0 Then
                Node_ComTimeout(i) = Node_ComTimeout(i) - 1
                If Node_ComTimeout(i) = 0 Then
                    If node_Box(i) IsNot Nothing Then node_Box(i).BackColor = Color.SkyBlue
                End If
            End If

            ' While a node is active, its log counter advances once per tick, and after NLT_value
            ' minutes' worth of ticks Do_Nodelog writes the node log and the count restarts.
            If Node_ComTimeout(i) > 0 Then
                Node_Log_timeout(i) = Node_Log_timeout(i) + 1
                If Node_Log_timeout(i) > NLT_value.Text * 60 Then
                    Node_Log_timeout(i) = 0
                    Do_Nodelog(i)


                End If

            End If


        Next
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   IDLE - send delay for 3 seconds or delivery acc. is received for previous packet
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If Last_send_timeout < 10 Then
            ' Saturates at 10; the checks below compare it with 4 and 2.
            Last_send_timeout = Last_send_timeout + 1
        End If

        ' In idle mode, and only after more than 4 ticks, at most one item is sent per tick, in
        ' this order: a pending TXbuff packet of Send_TXbuf_RFS bytes, the broadcast time requests
        ' 1 to 3, then the first node with Node_Rtcrfs set. Each send exits early, which also
        ' skips the keep-alive frame.
        If Send_mode = 0 Then
            If Last_send_timeout > 4 Then
                If Send_TXbuf_RFS > 1 Then
                    sent_TXbuff(Send_TXbuf_RFS)
                    Rtb2_TXbuff(Send_TXbuf_RFS)
                    Send_TXbuf_RFS = 0
                    Exit Sub
                End If
                If Send_Time_RFS = 1 Then
                    Send_time(0, 0)
                    Send_Time_RFS = 0
                    Exit Sub
                End If
                If Send_Time_RFS = 2 Then
                    ' Request 2 sends the combined LDFIRFS + NEXTRFS flag word, request 3 sends
                    ' NEXTRFS alone and request 1 sends no flags.
                    Send_time(0, LDFIRFS + NEXTRFS)
                    Send_Time_RFS = 0
                    Exit Sub
                End If
                If Send_Time_RFS = 3 Then
                    Send_time(0, NEXTRFS)
                    Send_Time_RFS = 0
                    Exit Sub
                End If
                For i As Int16 = 1 To Maxnodes
                    If Node_Rtcrfs(i) = 1 Then
                        Send_time(i, 0)
                        Node_Rtcrfs(i) = 0
                        Exit Sub
                    End If
                    ' A node value of 2 sends that node a time message with the NEXTRFS flag, and
                    ' a value of 1 sends one with no flags.
                    If Node_Rtcrfs(i) = 2 Then
                        Send_time(i, NEXTRFS)
                        Node_Rtcrfs(i) = 0
                        Exit Sub
                    End If

                Next

            End If
            ' Idle mode skips the schedulers and goes straight to the keep-alive check.
            GoTo AA1
        End If
        ' The mode's scheduler runs once every Trans_Rate + 1 ticks. Example: with Trans_Rate 2 it
        ' runs when sec_cnt reaches 3, that is on every third tick.
        sec_cnt = sec_cnt + 1
        If sec_cnt > Trans_Rate Then

            sec_cnt = 0
            Select Case Send_mode
                Case Is = 1
                    Send_programm_Scheduler()
                Case Is = 2
                    Send_vane_parameters_Scheduler()
                Case Is = 3
                    Send_Percents_Scheduler()
            End Select

        End If
AA1:


        ' Once more than 2 ticks have passed, the four-byte frame "%", 24, "Z", "U" is sent on
        ' each tick that reaches this point.
        If Last_send_timeout > 2 Then
            TXbuff2(0) = Asc("%")
            TXbuff2(1) = 24
            TXbuff2(2) = Asc("Z")
            TXbuff2(3) = Asc("U")
            sent_TXbuff2(4)

        End If

    End Sub
    ''' <summary>
    ''' Presets each node's log counter to NLT minutes × 60 − 600 − node number. Because the counter
    ''' must then exceed NLT minutes × 60, node i logs after 601 + i active ticks, which staggers
    ''' the nodes one tick apart. Example: with NLT 15, node 3 starts at 297.
    ''' </summary>
    Private Sub do_log_now()
        Dim t_secs As Int16
        Dim i As Int16
        t_secs = (NLT_value.Text * 60) - 600

        For i = 1 To Maxnodes
            Node_Log_timeout(i) = t_secs - i
        Next
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '               SEND TIME MESSAGE   
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Send_time(N As Byte, Flags As Int16)
        Dim Tsec As Int32
        Dim Tlow As Byte
        Dim Thigh As Byte
        Dim Thisday As Int32
        Dim wt As Int32
        Dim i As Int16

        Thisday = Microsoft.VisualBasic.DateAndTime.Day(Now)

        ' Clearing bytes 0 to 30 makes every field not set below, such as byte 13 and bytes 20 to
        ' 25, go out as zero.
        For i = 0 To 30
            TXbuff(i) = 0
        Next

        ' Refreshes Options_val, which is placed in byte 11.
        get_options()

        ' The time of day in seconds is halved and rounded, then split little-endian into bytes 6
        ' and 7. Example: 10:00:00 gives 36000, then 18000 = &H4650, so Tlow is &H50 and Thigh is
        ' &H46.
        Tsec = GetSecs(Microsoft.VisualBasic.DateAndTime.TimeOfDay.ToString("HH:mm:ss"))
        If Tsec > 0 Then
            Tsec = Tsec / 2
        End If
        Tlow = Tsec And &HFF
        Thigh = (Tsec And &HFF00) / &H100
        ' Node 0 selects the broadcast header; any other N gets a header addressed to that node in
        ' byte 3.
        If N = 0 Then
            TXbuff(0) = 2
            TXbuff(1) = 24
            TXbuff(2) = &HFF
            TXbuff(3) = &HFE
            TXbuff(4) = 0
            TXbuff(5) = 1

        Else

            TXbuff(0) = 3
            TXbuff(1) = 24
            TXbuff(2) = 0
            TXbuff(3) = N
            TXbuff(4) = 2
            TXbuff(5) = 4
        End If

        If Int32.TryParse(Wait_time.Text, wt) = False Then wt = 0
        TXbuff(6) = Tlow
        TXbuff(7) = Thigh
        ' The VDR and NDR text values are converted to numbers, and only their low byte is sent.
        TXbuff(8) = VDR_value.Text And &HFF
        TXbuff(9) = NDR_value.Text And &HFF
        ' The global percentage defaults to 100 when the text does not parse.
        If Int32.TryParse(Global_percent.Text, wt) = False Then wt = 100
        TXbuff(10) = wt And &HFF
        TXbuff(11) = Options_val And &HFF
        TXbuff(12) = Thisday And &HFF
        TXbuff(14) = Flags And &HFF
        TXbuff(15) = (Flags And &HFF00) / &H100
        If Int32.TryParse(Pre_open.Text, wt) = False Then wt = 15

        ' The Pre_open and After_close values are halved with rounding. Example: the default 15
        ' becomes 7.5, which is sent as 8.
        TXbuff(16) = (wt / 2) And &HFF
        If Int32.TryParse(After_close.Text, wt) = False Then wt = 15

        TXbuff(17) = (wt / 2) And &HFF

        ' The master vane's node number is split into tens and units, so 23 is sent as 2 and 3.
        TXbuff(18) = vanepar(Masterno).Vnode \ 10
        TXbuff(19) = vanepar(Masterno).Vnode Mod 10


        ' Transmits the first 26 bytes and echoes them to the display.
        sent_TXbuff(26)
        Rtb2_TXbuff(26)
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '               write vane operation history
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Do_Vanelog(V As Byte)
        Dim LogName As String
        LogName = "C:\WATERNET\LOGS\VaneLog_" & DateTime.Today.ToString("yyyy-MM") & ".TXT"
        Dim log_file As StreamWriter
        Dim stat_text As String
        Dim tim_load As String
        Dim add_text As String

        Dim stat As Byte
        Dim alm As Byte
        Dim ratio As Single
        Dim ldur As Single
        Dim llit As Single

        Try
            If Not File.Exists(LogName) Then
                ' Create a file to write to.
                log_file = File.CreateText(LogName)
            Else
                log_file = File.AppendText(LogName)

            End If
            stat = vanepar(V).Vstatus
            alm = vanepar(V).Valarm


            VaneLogText = (" ")
            stat_text = (" ")
            ldur = vanepar(V).Vdur_S - vanepar(V).Vdur_C
            llit = vanepar(V).Vlit_C * 60
            If ldur > 0 And llit > 0 Then
                ratio = (llit / ldur)
            Else
                ratio = 0
            End If

            ' The ratio is cleared for statuses 1, 5, 9 and 13. For 9 and 13, an alarm of exactly
            ' 4 or 8 replaces the OPEN label.
            Select Case stat
                Case 1

                    ratio = 0
                    stat_text = (" START ")

                Case 9, 13

                    stat_text = (" OPEN  ")
                    ratio = 0
                    Select Case alm
                        Case 4
                            stat_text = (" < MIN ")
                        Case 8
                            stat_text = (" > MAX ")
                    End Select
                Case 2

                    stat_text = ("  END  ")

                Case 3
                    stat_text = ("MAXSTOP")
                Case 5
                    ratio = 0
                    stat_text = ("   ON  ")
                Case 6

                    stat_text = ("  OFF  ")

            End Select

            ' Every label set above sorts after a single space, so only the unlabelled statuses
            ' (0, 4, 7, 8, 10 to 12, 14, 15) write nothing.
            If stat_text > (" ") Then
                If vanepar(V).Vdur_C > 65520 Then
                    tim_load = ("---")
                Else
                    tim_load = min_sec(vanepar(V).Vdur_C, "0")
                End If


                If Masterno = V Then
                    ' Other vanes are written as a two-character number, which List_Vanelog parses
                    ' back; "MV" does not parse and reads as 0 there.
                    Vanename = ("MV")
                Else
                    Vanename = V.ToString.PadLeft(2)
                End If
                add_text = Format(ratio, "0.0").PadLeft(4)
                If ratio = 0 Then add_text = " "
                ' The columns are joined by " | ", and List_Vanelog takes the vane number from the
                ' three characters after the first bar.
                VaneLogText = vanepar(V).Log_time & " | " & Vanename & " | " & stat_text & " | " & vanepar(V).Vlit_C.ToString.PadLeft(4) & " | " & tim_load.PadLeft(5) & " | " & add_text


                ' Write the string to the file.
                log_file.WriteLine(VaneLogText)
                RichTextBox2.AppendText(VaneLogText & vbCr & vbLf)
                RichTextBox2.ScrollToCaret()
            End If
            ' The file is opened and closed even when no line is written. An IOException from
            ' opening or writing is shown in a message box.
            log_file.Close()

        Catch e As IOException
            MessageBox.Show(e.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Appends a multi-line text block unchanged to the same monthly file as Do_Vanelog, without
    ''' echoing it to the display.
    ''' </summary>
    Private Sub Vane_log_next(VaneLogText As String)
        Dim LogName As String
        LogName = "C:\WATERNET\LOGS\VaneLog_" & DateTime.Today.ToString("yyyy-MM") & ".TXT"
        Dim log_file As StreamWriter

        Try
            If Not File.Exists(LogName) Then
                ' Create a file to write to.
                log_file = File.CreateText(LogName)
            Else
                log_file = File.AppendText(LogName)

            End If
            log_file.WriteLine(VaneLogText)

            log_file.Close()

        Catch e As IOException
            MessageBox.Show(e.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the lines of LogFile, which defaults to the current month's file, whose vane field
    ''' matches V. Example: "… | 12 | …" yields " 12", which parses to 12. V = 0 shows every line
    ''' that has a bar after its first character, and lines without a bar, such as the node blocks,
    ''' never appear.
    ''' </summary>
    Private Sub List_Vanelog(V As Byte)
        Dim L1 As String
        Dim Vs As String
        Dim bar As Int16
        Dim Vnum As Int16
        Dim All_List As Byte

        All_List = 0
        If LogFile = "" Then
            LogFile = "C:\WATERNET\LOGS\VaneLog_" & DateTime.Today.ToString("yyyy-MM") & ".TXT"
        End If

        RichTextBox2.Text = ""
        Try
            Using sr As StreamReader = New StreamReader(LogFile)
                L1 = sr.ReadLine()

                While Not (L1) Is Nothing
                    bar = L1.IndexOf("|")
                    If bar > 0 Then
                        Vs = L1.Substring(bar + 1, 3)
                        If Int32.TryParse(Vs, Vnum) = False Then Vnum = 0
                        ' V = 0 forces every parsed number to 0, so each line with a bar matches.
                        If V = 0 Then Vnum = 0
                        If Vnum = V Then
                            RichTextBox2.AppendText(L1 & vbCr & vbLf)
                            All_List = 1
                        End If
                    End If
                    L1 = sr.ReadLine()
                End While
            End Using
        Catch e As IOException
            MessageBox.Show(e.Message)
        End Try
        ' A blank line is added only when at least one line matched.
        If All_List = 1 Then
            RichTextBox2.AppendText(vbCr & vbLf)

        End If
        RichTextBox2.ScrollToCaret()

    End Sub
End Class
