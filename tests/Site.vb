Imports System.IO.Ports

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A site for one test: a working directory with Waternet.ini and a .prg, Form1 started in it as
''' the program starts it, and on the base end of the serial line (tests/run.sh links the program
''' end as /dev/ttyACM0 and this end as BaseEnd) the test itself or, given nodes, the base
''' station stand-in with those nodes.
''' </summary>
Public Class Site
    Implements IDisposable

    Public Const BaseEnd As String = "/tmp/waternet-base"
    Public Const Ini As String =
        "Porta = /dev/ttyACM0" & vbCrLf &
        "Opt = 98765432" & vbCrLf &
        "Prog_File = C:\WATERNET\PROGRAMMS\site.prg" & vbCrLf &
        "Mainvane = 9" & vbCrLf &
        "Node = N=002 X=0100 Y=0060" & vbCrLf &
        "Node = N=003 X=0300 Y=0060" & vbCrLf &
        "Vane = V=001 X=0060 Y=0150 N=021 I=000 A=000 P=000 T=000 H=000 S=000 R=000 D=garden" & vbCrLf &
        "Vane = V=002 X=0120 Y=0150 N=022 I=000 A=000 P=000 T=000 H=000 S=000 R=000 D=roses" & vbCrLf &
        "Vane = V=003 X=0280 Y=0150 N=031 I=000 A=000 P=000 T=000 H=000 S=000 R=000 D=lawn" & vbCrLf &
        "Vane = V=009 X=0340 Y=0150 N=034 I=000 A=000 P=000 T=000 H=000 S=000 R=000 D=pump" & vbCrLf
    Public Const Prg As String =
        "Prog = 1  G 1  T 06:00  D 100  E 1  W 1    " & vbCrLf &
        "Group = 001 M=001 P=100 S=1=10:00/2=05:00" & vbCrLf

    Public ReadOnly Dir As String
    Public ReadOnly Form As Form1
    Public ReadOnly Line As SerialPort
    Private ReadOnly Station As Process
    Private ReadOnly heard As New List(Of Byte())

    Public Sub New(Optional ini As String = Site.Ini, Optional prg As String = Site.Prg, Optional nodes As String = Nothing)
        Dir = Path.Combine(Path.GetTempPath(), "waternet-" & Guid.NewGuid().ToString("N"))
        For Each d As String In {"PROGRAMMS", "LOGS", "INI"}
            Directory.CreateDirectory(Path.Combine(Dir, "C:", "WATERNET", d))
        Next
        File.WriteAllText(Path.Combine(Dir, "Waternet.ini"), ini)
        File.WriteAllText(Path.Combine(Dir, "C:", "WATERNET", "PROGRAMMS", "site.prg"), prg)
        Environment.CurrentDirectory = Dir
        Array.Clear(GlobalVariables.vanepar, 0, GlobalVariables.vanepar.Length)
        Array.Clear(GlobalVariables.Grouppar, 0, GlobalVariables.Grouppar.Length)
        GlobalVariables.Wprograms.Clear()
        GlobalVariables.picturefile = Nothing
        If nodes Is Nothing Then
            Line = New SerialPort(BaseEnd, 19200) With {.ReadTimeout = 20, .WriteTimeout = 200}
            Line.Open()
        Else
            Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BaseStation.exe")
            Station = Process.Start(New ProcessStartInfo("mono", exe & " " & BaseEnd & " " & nodes) With {.UseShellExecute = False})
        End If
        Form = New Form1()
        Form.Show()
        Pump(300)
    End Sub

    ''' <summary>Lets the form run (timers, serial input) for ms milliseconds.</summary>
    Public Sub Pump(ms As Integer)
        Dim clock = Diagnostics.Stopwatch.StartNew()
        Do While clock.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(5)
            Listen()
        Loop
    End Sub

    ''' <summary>Lets the form run until cond holds or ms pass; returns cond.</summary>
    Public Function PumpUntil(ms As Integer, cond As Func(Of Boolean)) As Boolean
        Dim clock = Diagnostics.Stopwatch.StartNew()
        Do Until cond()
            If clock.ElapsedMilliseconds > ms Then Return False
            Pump(50)
        Loop
        Return True
    End Function

        Private pending As New List(Of Byte)
    ''' <summary>Splits what the program wrote into frames: keep-alive 4 bytes, net check 6, others 26.</summary>
    Private Sub Listen()
        Do While Line IsNot Nothing AndAlso Line.IsOpen AndAlso Line.BytesToRead > 0
            pending.Add(CByte(Line.ReadByte()))
        Loop
        Do While pending.Count > 0
            Dim size As Integer = If(pending(0) = &H25, 4, If(pending(0) = &HA, 6, 26))
            If pending.Count < size Then Exit Do
            heard.Add(pending.GetRange(0, size).ToArray())
            pending.RemoveRange(0, size)
        Loop
    End Sub

    ''' <summary>The frames heard so far that start with these bytes (Nothing matches any byte).</summary>
    Public Function Frames(ParamArray start() As Integer?) As List(Of Byte())
        Listen()
        Return heard.FindAll(Function(f) Enumerable.Range(0, start.Length).All(Function(i) Not start(i).HasValue OrElse f(i) = start(i).Value))
    End Function

    ''' <summary>Writes one frame from the base to the program.</summary>
    Public Sub Send(ParamArray data() As Byte)
        Line.Write(data, 0, data.Length)
    End Sub

    ''' <summary>Answers the next modal window the form opens (a box, a dialog, a child form).</summary>
    Public Sub Answer(act As Action(Of Form))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    If f IsNot Form AndAlso f.Visible Then
                        t.Stop()
                        act(f)
                        Exit For
                    End If
                Next
            End Sub
        t.Start()
    End Sub

    ''' <summary>Answers a file dialog: types the path and presses Open or Save.</summary>
    Public Shared Function Pick(file As String) As Action(Of Form)
        Return Sub(dialog)
                   dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                   dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>A private field of the form, which the tests can't reach otherwise.</summary>
    Public Function Field(name As String) As Object
        Return GetType(Form1).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Form)
    End Function

    ''' <summary>Raises a mouse event (OnMouseDown, OnMouseUp, OnMouseClick) on a control.</summary>
    Public Shared Sub Mouse(c As Control, handler As String, button As MouseButtons, Optional at As Point = Nothing)
        GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New MouseEventArgs(button, 1, at.X, at.Y, 0)})
        Application.DoEvents()
    End Sub

    ''' <summary>A path in the site's working directory.</summary>
    Public Function Here(ParamArray parts() As String) As String
        Return Path.Combine({Dir}.Concat(parts).ToArray())
    End Function

''' <summary>Gives the technician password through ΚΩΔΙΚΟΣ ΤΕΧΝΙΚΟΥ.</summary>
    Public Sub Technician(password As String)
        Form.ΚΩΔΙΚΟΣΤΕΧΝΙΚΟΥToolStripMenuItem.PerformClick()
        Form.Password_TextBox.Text = password
        Form.Password_button.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Timer1.Enabled = False
        Form.Timer2.Enabled = False
        If Not Form.IsDisposed Then Form.Close()
        If Line IsNot Nothing Then Line.Close()
        If Station IsNot Nothing Then Station.Kill()
        Application.DoEvents()
    End Sub
End Class
