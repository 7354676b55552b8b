' Stand-in for the base station (node 1) on the serial line and the radio nodes behind it, each
' with four vanes; this machine has no such device. It answers from what WaterNet sends, in the
' frames Form1.Timers.vb reads:
'   BaseStation.exe PORT NODE [NODE ...]     e.g. mono BaseStation.exe /tmp/waternet-base 2 3
' PORT is the base end of stubs/line.sh; Mono's SerialPort needs stubs/preload.so preloaded.
Imports System.IO.Ports

Module BaseStation
    Const NEXTRFS As Integer = 8

    Class Vane
        Public Status As Byte       ' 0 idle, 5 on, 6 off (reported once, then idle)
        Public Until As Double      ' station seconds when an on vane runs out
    End Class

    Class Node
        Public No As Byte
        Public Clock As Double      ' node time of day (s) when set, at station second ClockSet
        Public ClockSet As Double
        Public Vanes() As Vane = {Nothing, New Vane, New Vane, New Vane, New Vane}
        Public Steps As New List(Of Integer())  ' {slot, start s, duration s}
        Public NextStatus As Double

        Function Now() As Integer
            Return CInt(Clock + Watch.Elapsed.TotalSeconds - ClockSet) Mod 86400
        End Function

        ' The next start of a slot's steps (all slots for 0): {start, days from now}, or Nothing.
        Function NextRun(slot As Integer) As Integer()
            Dim starts = Steps.Where(Function(s) slot = 0 OrElse s(0) = slot).Select(Function(s) s(1)).ToList()
            If starts.Count = 0 Then Return Nothing
            Dim later = starts.Where(Function(s) s > Now()).ToList()
            If later.Count > 0 Then Return {later.Min(), 0}
            Return {starts.Min(), 1}
        End Function
    End Class

    Private Watch As Stopwatch = Stopwatch.StartNew()
    Private Line As SerialPort
    Private Nodes As New SortedDictionary(Of Byte, Node)
    Private Outbox As New List(Of Tuple(Of Double, Byte()))
    Private NetCheck As Boolean
    Private NextNet As Double

    Private Function T() As Double
        Return Watch.Elapsed.TotalSeconds
    End Function

    Sub Main(args() As String)
        For Each a In args.Skip(1)
            Nodes(CByte(a)) = New Node With {.No = CByte(a), .NextStatus = 3 + Nodes.Count}
        Next
        Line = New SerialPort(args(0), 19200) With {.ReadTimeout = 20, .WriteTimeout = 500}
        Line.Open()
        Dim rx As New List(Of Byte)
        Dim lastWrite As Double
        Do
            Do While Line.BytesToRead > 0
                rx.Add(CByte(Line.ReadByte()))
            Loop
            Do While rx.Count > 0
                Dim size As Integer
                Select Case rx(0)
                    Case &H25 : size = 4      ' keep-alive
                    Case &HA : size = 6       ' net check
                    Case 2, 3 : size = 26
                    Case Else
                        rx.RemoveAt(0)          ' out of step: look for the next frame
                        Continue Do
                End Select
                If rx.Count < size Then Exit Do
                Receive(rx.GetRange(0, size).ToArray())
                rx.RemoveRange(0, size)
            Loop
            Tick()
            ' One frame a write, apart, so the program's Timer1 reads each whole on its own tick.
            Dim due = Outbox.FirstOrDefault(Function(o) o.Item1 <= T())
            If due IsNot Nothing AndAlso T() - lastWrite > 0.15 Then
                Outbox.Remove(due)
                Line.Write(due.Item2, 0, due.Item2.Length)
                lastWrite = T()
            End If
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Sub Send(delay As Double, frame() As Byte)
        Outbox.Add(Tuple.Create(T() + delay, frame))
    End Sub

    Private Function Word(f() As Byte, i As Integer) As Integer
        Return f(i) + f(i + 1) * 256
    End Function

    Private Sub PutWord(f() As Byte, i As Integer, value As Integer)
        f(i) = CByte(value And &HFF)
        f(i + 1) = CByte((value >> 8) And &HFF)
    End Sub

    ' A report from a node: [0] 82, [1] length (frame = length + 2), [3] node, [7] subtype.
    Private Function Report(n As Node, subtype As Byte, size As Integer) As Byte()
        Dim f(size - 1) As Byte
        f(0) = 82
        f(1) = CByte(size - 2)
        f(3) = n.No
        f(7) = subtype
        Return f
    End Function

    Private Sub Receive(f() As Byte)
        Select Case f(0)
            Case &HA
                NetCheck = (f(5) = 1)
                NextNet = T()
            Case 2
                If f(2) = &HFF AndAlso f(3) = &HFE Then
                    For Each n In Nodes.Values
                        SetTime(n, f)
                    Next
                End If
            Case 3
                Send(0, Text.Encoding.ASCII.GetBytes("& S " & f(3) & vbLf))   ' the packet went out
                Dim n As Node = Nothing
                If Not Nodes.TryGetValue(f(3), n) Then Exit Sub
                Select Case f(4)
                    Case 0
                        ' Program steps; packet 1 starts the list anew.
                        If (f(5) And &H3F) = 1 Then n.Steps.Clear()
                        For i = 6 To 21 Step 5
                            Dim w = Word(f, i)
                            If w <> &HFFFF Then n.Steps.Add({(w And 3) + 1, Word(f, i + 2) * 2, (w >> 2) * 2})
                        Next
                    Case 2
                        If f(5) = 3 AndAlso f(7) >= 1 AndAlso f(7) <= 4 Then
                            Dim v = n.Vanes(f(7))
                            If f(6) = 2 Then
                                v.Status = 5
                                v.Until = T() + Word(f, 8) * 2
                                VaneReport(n)
                            ElseIf f(6) = 3 AndAlso v.Status = 5 Then
                                v.Status = 6
                                VaneReport(n)
                            End If
                        ElseIf f(5) = 4 Then
                            SetTime(n, f)
                        End If
                End Select
                Send(0.3, {80, 2, 0, n.No})                                      ' the node's ack
        End Select
    End Sub

    ' Time frames: [6..7] time of day / 2, [14..15] flags.
    Private Sub SetTime(n As Node, f() As Byte)
        n.Clock = Word(f, 6) * 2
        n.ClockSet = T()
        If (Word(f, 14) And NEXTRFS) <> 0 Then
            Dim r = Report(n, 3, 24)
            For slot = 1 To 4
                Dim nx = n.NextRun(slot)
                If nx Is Nothing Then
                    PutWord(r, 9 + slot * 3, &HFFFF)
                    r(11 + slot * 3) = 99
                Else
                    PutWord(r, 9 + slot * 3, nx(0) \ 2)
                    r(11 + slot * 3) = CByte(nx(1))
                End If
            Next
            Send(0.5, r)
        End If
    End Sub

    ' Vanes from [8]: status + alarm * 16, duration left / 2, litres.
    Private Sub VaneReport(n As Node)
        Dim r = Report(n, 1, 28)
        For slot = 1 To 4
            Dim v = n.Vanes(slot)
            r(3 + slot * 5) = v.Status
            If v.Status = 5 Then PutWord(r, 4 + slot * 5, CInt(Math.Max(0, v.Until - T()) / 2))
            If v.Status = 6 Then v.Status = 0
        Next
        Send(0.2, r)
    End Sub

    Private Function Rssi(a As Integer, b As Integer) As Byte
        Return CByte(30 + 4 * Math.Abs(a - b))
    End Function

    Private Sub Tick()
        For Each n In Nodes.Values
            Dim runOut = n.Vanes.Skip(1).Where(Function(v) v.Status = 5 AndAlso v.Until <= T()).ToList()
            For Each v In runOut
                v.Status = 6
            Next
            If runOut.Count > 0 Then VaneReport(n)
            If T() >= n.NextStatus Then
                ' Status: battery, clock, neighbours, next run, version.
                n.NextStatus += 10
                Dim r = Report(n, 2, 28)
                PutWord(r, 8, 330)
                PutWord(r, 10, n.Now() \ 2)
                Dim k = 12
                For Each other In {CByte(1)}.Concat(Nodes.Keys).Where(Function(o) o <> n.No).Take(6)
                    r(k) = other
                    r(k + 1) = Rssi(n.No, other)
                    k += 2
                Next
                Dim nx = n.NextRun(0)
                PutWord(r, 24, If(nx Is Nothing, &HFFFF, nx(0) \ 2))
                r(27) = 34
                Send(0, r)
            End If
        Next
        If NetCheck AndAlso T() >= NextNet Then
            ' While the net check runs: the base's neighbours ('Y'), then each node's (82/0).
            NextNet = T() + 5
            Dim y As New List(Of Byte) From {Asc("Y"), 0}
            For Each no In Nodes.Keys
                y.AddRange({CByte(0), no, Rssi(1, no)})
            Next
            y(1) = CByte(y.Count - 2)
            Send(0, y.ToArray())
            For Each n In Nodes.Values
                Dim others = {CByte(1)}.Concat(Nodes.Keys).Where(Function(o) o <> n.No).ToList()
                Dim r = Report(n, 0, 8 + 3 * others.Count)
                For i = 0 To others.Count - 1
                    r(9 + i * 3) = others(i)
                    r(10 + i * 3) = Rssi(n.No, others(i))
                Next
                Send(0, r)
            Next
        End If
    End Sub
End Module
