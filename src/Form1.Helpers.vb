Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pauses for ms milliseconds while the form keeps handling its messages.
    ''' </summary>
    Private Sub wait(ByVal ms As Integer)
        Dim TN As New System.Diagnostics.Stopwatch
        TN.Start()
        Do While TN.ElapsedMilliseconds < ms
            Application.DoEvents()
            System.Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' Seconds of "HH:mm:ss"; fewer fields are the lower units, so "10:00" is 600 and "45" is 45.
    ''' </summary>
    Private Function GetSecs(ByVal text As String) As Integer
        Dim secs As Integer = 0
        For Each word As String In text.Split(":"c)
            secs = secs * 60 + Integer.Parse(word)
        Next
        Return secs
    End Function

    ''' <summary>
    ''' Seconds of an "HH:mm" start time, so "06:00" is 21600.
    ''' </summary>
    Private Function GetSecs_hm(ByVal text As String) As Integer
        Return GetSecs(text) * 60
    End Function

    ''' <summary>
    ''' Minutes and seconds as text, the minutes in the given format: 125 with "00" gives "02:05".
    ''' </summary>
    Private Function min_sec(ByVal seconds As Integer, ByVal minformat As String) As String
        Return Format(seconds \ 60, minformat) & ":" & Format(seconds Mod 60, "00")
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '               write node history
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Do_Node_text_log(ByVal text As String)
        Dim LogName As String
        LogName = "C:\WATERNET\LOGS\NodeLog_" & DateTime.Today.ToString("yyyy-MM") & ".TXT"
        Dim log_file As StreamWriter

        Try
            If Not File.Exists(LogName) Then
                log_file = File.CreateText(LogName)
            Else
                log_file = File.AppendText(LogName)
            End If
            log_file.WriteLine(DateTime.Now.ToString("dd/MM HH:mm:ss") & " | " & text)
            log_file.Close()

        Catch e As IOException
            MessageBox.Show(e.Message)
        End Try
    End Sub

    Private Sub Do_Nodelog(ByVal node As Int16)
        Do_Node_text_log("Node " & node & " | Bat " & Format(Node_battery(node) / 100, "0.00") & " V | Time " & TimeSpan.FromSeconds(Node_RTC(node)).ToString & " | Next " & TimeSpan.FromSeconds(Node_Next(node)).ToString & " | Vers " & Node_Vers(node))
    End Sub

    ''' <summary>
    ''' The technician items show only while the right password is given.
    ''' </summary>
    Private Sub check_password(ByVal text As String)
        GlobalVariables.Technician = (text = Password_text)
        SettingsToolStripMenuItem.Visible = GlobalVariables.Technician
        LoadImageToolStripMenuItem.Visible = GlobalVariables.Technician
    End Sub

End Class
