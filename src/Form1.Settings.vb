' Saves the form's settings to a plain text file of "key = value" lines, reads them back, and
' opens and closes the serial port. Load_initval sets defaults, and LoadiniFile then overwrites
' whichever keys the file contains. SaveiniFile writes the scalar settings, text box contents and
' window geometry. It then writes one Node line per existing node box and one Vane line per
' existing vane, using fixed-width numeric fields that LoadiniFile reads by position. Both methods
' share form-level fields such as Loc, vanepar and Options_val. OpenComPort calls CloseComPort
' before it sets the port up from Porta.
Option Explicit On

#Region "Imports"

Imports System
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.IO.Ports


#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Data Variables"

    ' Varibili d'estesione

#End Region

#Region "Save_Vars"

    ''' <summary>
    ''' Writes each setting as "key = value" followed by CRLF. The spaces on both sides of "=" are
    ''' required, because LoadiniFile drops the character before "=" and the two characters after
    ''' it. An exception is shown in a message box, and the lines after it are not written.
    ''' </summary>
    Private Sub SaveiniFile(ByVal inifile As String)
        Dim info As String
        Dim i As Short

        Try
            Dim file As New System.IO.StreamWriter(inifile)

            file.Write("Porta = " & Porta & vbCrLf)
            file.Write("Baudrate = " & CStr(Baudrate) & vbCrLf)
            file.Write("Image = " & picturefile & vbCrLf)

            file.Write("lastdir = " & Last_dir & vbCrLf)
            file.Write("Rootdir = " & Root_dir & vbCrLf)
            file.Write("SizeX = " & CStr(SizeX) & vbCrLf)
            file.Write("SizeY = " & CStr(SizeY) & vbCrLf)
            file.Write("Prog_File = " & Prog_File & vbCrLf)

            file.Write("ApName = " & ApName & vbCrLf)
            file.Write("ApHeight = " & CStr(Height) & vbCrLf)              ' Dimensione altezza della finestra
            file.Write("ApWidth = " & CStr(Width) & vbCrLf)                ' Dimensione larghezza della finestra
            file.Write("ApLocX = " & CStr(Location.X) & vbCrLf)              ' Posizione sullo schermo.
            file.Write("ApLocY = " & CStr(Location.Y) & vbCrLf)              ' Posizione sullo schermo.
            file.Write("NodeDR = " & NDR_value.Text & vbCrLf)
            file.Write("NodeLT = " & NLT_value.Text & vbCrLf)
            file.Write("VaneDR = " & VDR_value.Text & vbCrLf)              ' Data rate delle valvole

            file.Write("Global% = " & Global_percent.Text & vbCrLf)
            file.Write("WaitTime = " & Wait_time.Text & vbCrLf)
            file.Write("Preopen = " & Pre_open.Text & vbCrLf)
            file.Write("Afterclose = " & After_close.Text & vbCrLf)
            file.Write("Mainvane = " & Master_no.Text & vbCrLf)


            ' get_options runs just before Options_val is written, so the stored number matches
            ' what Set_options receives on load.
            get_options()
            file.Write("Options = " & CStr(Options_val) & vbCrLf)
            file.Write("Opt = " & Password_save & vbCrLf)

            file.Write("CharSize = " & Char_size.Text & vbCrLf)

            ' The bound includes Maxnodes itself. Empty slots are skipped, so the file can hold a
            ' sparse set of indices, each line carrying its own number.
            For i = 0 To Maxnodes

                If node_Box(i) IsNot Nothing Then
                    Loc = node_Box(i).Location
                    ' The widths are fixed: index 7 at (45, 120) gives "N=007 X=0045 Y=0120", and
                    ' the loader takes exactly 3 or 4 characters after each "letter=". Coordinates
                    ' must therefore fit in four digits.
                    info = "N=" & Format(i, "000") & " X=" & Format(Loc.X, "0000") & " Y=" & Format(Loc.Y, "0000")

                    file.Write("Node = " & info & vbCrLf)
                End If
            Next i
            For i = 0 To Vane_no - 1

                If Vane(i) IsNot Nothing Then


                    Loc = Vane(i).Location
                    info = "V=" & Format(i, "000") & " X=" & Format(Loc.X, "0000") & " Y=" & Format(Loc.Y, "0000")

                    ' The tags keep a fixed order, with the free-text description D last. The
                    ' loader finds each tag by the first occurrence of its letter, so the earlier
                    ' fields must hold only digits and the description's letters must come after
                    ' every tag.
                    info = info & " N=" & Format(vanepar(i).Vnode, "000")
                    info = info & " I=" & Format(vanepar(i).Minflow, "000")
                    info = info & " A=" & Format(vanepar(i).Maxflow, "000")
                    info = info & " P=" & Format(vanepar(i).PpLit, "000")
                    info = info & " T=" & Format(vanepar(i).Ch_Delay, "000")
                    info = info & " H=" & Format(vanepar(i).Humidity, "000")
                    info = info & " S=" & Format(vanepar(i).Sensor, "000")
                    info = info & " R=" & Format(vanepar(i).Rain, "000")
                    info = info & " D=" & vanepar(i).Vdescr

                    file.Write("Vane = " & info & vbCrLf)
                End If
            Next i
            file.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region

#Region "Serial_nodes"


#Region "Other_Function"

    ''' <summary>
    ''' Defaults are set first. LoadiniFile then replaces only the keys present in Waternet.ini in
    ''' the current directory, so a missing file or key leaves these values in place.
    ''' </summary>
    Private Sub Load_initval()
        Porta = "COM1"
        Baudrate = 115200
        Last_dir = CurDir()
        SizeX = 1000
        SizeY = 1000
        Prog_File = CurDir() & "\Waternet.prg"
        ApName = "1"
        Password_save = "12345678"

        LoadiniFile(My.Computer.FileSystem.CurrentDirectory & "\Waternet.ini")
    End Sub

    Private Sub LoadiniFile(ByVal inifile As String)
        Dim Theline As String
        Dim key As String
        Dim i, j, len As Integer
        Dim n_str, x_str, y_str As String
        Dim v_str, vx_str, vy_str As String
        Dim Idx As Short
        Dim winloc As Point

        ' winloc starts at the current window position. If ApLocX or ApLocY is missing, that
        ' coordinate keeps its current value.
        winloc = Me.Location
        Try
            ' Uses legacy VB file number 1. The Catch also closes it, so a parse error does not
            ' leave that number open for a later FileOpen.
            FileOpen(1, inifile, OpenMode.Input)
            Do While Not EOF(1)
                Theline = LineInput(1)
                ' Example: "Porta = COM1" gives i = 6, key "Porta" (the space before "=" is
                ' dropped) and value "COM1", taken from index 8. A line with no "=", or with "="
                ' at position 0 or 1, is ignored.
                i = Theline.IndexOf("=")
                len = Theline.Length
                If i > 1 Then
                    key = Theline.Substring(0, i - 1)
                    Theline = Theline.Substring(i + 2, len - i - 2)
                    len = Theline.Length

                    Select Case key
                        Case "Node"
                            ' Uses the first "N", "X" and "Y" in the value. In "N=007 X=0045
                            ' Y=0120" these sit at 0, 6 and 13, which yields "007", "0045" and
                            ' "0120".
                            n_str = Theline.Substring(Theline.IndexOf("N", 0) + 2, 3)
                            x_str = Theline.Substring(Theline.IndexOf("X", 0) + 2, 4)
                            y_str = Theline.Substring(Theline.IndexOf("Y", 0) + 2, 4)
                            Idx = CShort(Integer.Parse(n_str))
                            Loc.X = Integer.Parse(x_str)
                            Loc.Y = Integer.Parse(y_str)
                            ' Loc is the shared form field that SaveiniFile also uses, so after
                            ' loading it holds the last coordinate read.
                            Node_Location(Idx) = Loc
                        Case "Vane"
                            v_str = Theline.Substring(Theline.IndexOf("V", 0) + 2, 3)
                            vx_str = Theline.Substring(Theline.IndexOf("X", 0) + 2, 4)
                            vy_str = Theline.Substring(Theline.IndexOf("Y", 0) + 2, 4)
                            Idx = CShort(Integer.Parse(v_str))
                            Loc.X = Integer.Parse(vx_str)
                            Loc.Y = Integer.Parse(vy_str)

                            ' The position is parsed the same way as for Node. Each field below is
                            ' overwritten only when its letter is found past position 0, so a
                            ' missing tag leaves the previous value.
                            vanepar(Idx).Location = Loc

                            j = Theline.IndexOf("N")
                            If j > 0 Then
                                vanepar(Idx).Vnode = CShort(Integer.Parse(Theline.Substring(j + 2, 3)))
                            End If
                            j = Theline.IndexOf("I")
                            If j > 0 Then
                                vanepar(Idx).Minflow = CShort(Integer.Parse(Theline.Substring(j + 2, 3)))
                            End If
                            j = Theline.IndexOf("A")
                            If j > 0 Then
                                vanepar(Idx).Maxflow = CShort(Integer.Parse(Theline.Substring(j + 2, 3)))
                            End If
                            j = Theline.IndexOf("P")
                            If j > 0 Then
                                vanepar(Idx).PpLit = CShort(Integer.Parse(Theline.Substring(j + 2, 3)))
                            End If
                            j = Theline.IndexOf("T")
                            If j > 0 Then
                                vanepar(Idx).Ch_Delay = CShort(Integer.Parse(Theline.Substring(j + 2, 3)))
                            End If
                            j = Theline.IndexOf("H")
                            If j > 0 Then
                                vanepar(Idx).Humidity = CShort(Integer.Parse(Theline.Substring(j + 2, 3)))
                            End If
                            j = Theline.IndexOf("S")
                            If j > 0 Then
                                vanepar(Idx).Sensor = CShort(Integer.Parse(Theline.Substring(j + 2, 3)))
                            End If
                            j = Theline.IndexOf("R")
                            If j > 0 Then
                                vanepar(Idx).Rain = CShort(Integer.Parse(Theline.Substring(j + 2, 3)))
                            End If
                            ' The description runs from two characters past "D" to the end of the
                            ' line, so it may contain spaces.
                            j = Theline.IndexOf("D") + 2
                            If j > 0 Then
                                vanepar(Idx).Vdescr = Theline.Substring(j, (len - j))
                            End If

                        Case "Image"
                            picturefile = Theline
                        Case "Porta"
                            Porta = Theline
                        Case "Baudrate"
                            Baudrate = Integer.Parse(Theline)
                        Case "lastdir"
                            Last_dir = Theline
                        Case "Rootdir"
                            Root_dir = Theline
                        Case "Prog_File"
                            Prog_File = Theline
                        Case "ApName"
                            ApName = Theline
                        Case "ApHeight"
                            ' Height and Width are applied directly, while the position goes into
                            ' winloc and is range-checked first.
                            Height = CInt(Theline)
                        Case "ApWidth"
                            Width = CInt(Theline)
                        Case "ApLocX"
                            ' An out-of-range X is reset to 0 rather than to the limit: anything
                            ' below 0 or above 1400 becomes 0, so 1500 gives 0.
                            winloc.X = CInt(Theline)
                            If winloc.X < 0 Then
                                winloc.X = 0
                            End If
                            If winloc.X > 1400 Then
                                winloc.X = 0
                            End If
                        Case "ApLocY"
                            ' Y follows the same rule, with a limit of 600; for example, 700
                            ' becomes 0.
                            winloc.Y = CInt(Theline)
                            If winloc.Y < 0 Then
                                winloc.Y = 0
                            End If
                            If winloc.Y > 600 Then
                                winloc.Y = 0
                            End If
                        Case "NodeDR"
                            NDR_value.Text = Theline
                        Case "NodeLT"
                            NLT_value.Text = Theline
                        Case "VaneDR"
                            VDR_value.Text = Theline

                        Case "Options"
                            ' Set_options is called at once, so the loaded value reaches the form
                            ' while loading continues.
                            Options_val = CShort(Theline)
                            Call Set_options()
                        Case "Global%"
                            Global_percent.Text = Theline
                        Case "Preopen"
                            Pre_open.Text = Theline
                        Case "Afterclose"
                            After_close.Text = Theline
                        Case "Mainvane"
                            Master_no.Text = Theline

                        Case "WaitTime"
                            Wait_time.Text = Theline
                        Case "Opt"
                            ' Trimmed, unlike the other text values, so trailing spaces in the
                            ' file do not become part of it.
                            Password_save = Trim(Theline)
                        Case "CharSize"
                            Char_size.Text = Theline
                    End Select
                    ' Runs after every line that has a key, not only after the ApLoc keys, so the
                    ' window is set to winloc many times. With no position keys it stays where it
                    ' was.
                    Me.Location = winloc
                End If

            Loop
            FileClose(1)

        Catch ex As Exception
            ' On any error, such as a missing file or a non-numeric value, the file is closed and
            ' loading stops. Keys already read stay applied.
            FileClose(1)
            MessageBox.Show(ex.Message)
        End Try

    End Sub


#End Region

#Region "Rs232C_nodes"

    ''' <summary>
    ''' CloseComPort runs first so the port is released before its settings change. Only the name
    ''' comes from Porta. Speed 19200, 8 data bits, no parity, one stop bit and 20 ms read and write
    ''' timeouts are fixed here.
    ''' </summary>
    Public Sub OpenComPort()
        'Open the selected serial port
        CloseComPort()
        Try
            If Not (SerialPort1.IsOpen) Then
                SerialPort1.PortName = Porta
                SerialPort1.BaudRate = 19200
                SerialPort1.Parity = Parity.None
                SerialPort1.DataBits = 8
                SerialPort1.StopBits = StopBits.One
                SerialPort1.ReadTimeout = 20
                SerialPort1.WriteTimeout = 20
                SerialPort1.Open()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub CloseComPort()
        ' Only UnauthorizedAccessException is caught, and it is ignored; any other exception
        ' reaches the caller.
        Try
            'Close Serial Port
            Using SerialPort1

                ' The Using block disposes SerialPort1 when it ends, whether or not the port was
                ' open.
                If SerialPort1 IsNot Nothing Then

                    If SerialPort1.IsOpen Then

                        ' Busy-waits until the output buffer is empty, so bytes already queued are
                        ' sent before disposal.
                        While SerialPort1.BytesToWrite > 0

                        End While
                    End If

                End If
            End Using
            ' Reads PortName and BaudRate after the Using block has disposed the port, writing
            ' them to the debug output.
            Debug.WriteLine(SerialPort1.PortName + " close " + CStr(SerialPort1.BaudRate))

        Catch ex As UnauthorizedAccessException

        End Try
    End Sub


#End Region

#End Region

End Class
