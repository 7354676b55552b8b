Imports System.IO.Ports

Public Class ComPort
    Private Sub RS232_SETUP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Loadports()
    End Sub

    Private Sub Loadports()
        Dim M_port As String() = IO.Ports.SerialPort.GetPortNames() 'FIND PORTS
        ' String sort, so COM10 comes before COM2.
        Array.Sort(M_port)                                          'SORT THEM
        CombPort.DataSource = M_port                                'SET COMBO BOX
        ' The operator can only pick a listed port, not type one.
        CombPort.DropDownStyle = ComboBoxStyle.DropDownList         'ADJUST COMBO BOX SO THAT IT DOESNT LOOK LIKE A BOX
        CombPort.DroppedDown = True                                 'SHOW PORTS LIST
        ' The current port is selected when listed, else the first; Porta itself changes only on OK.
        If Array.IndexOf(M_port, GlobalVariables.Porta) >= 0 Then CombPort.SelectedItem = GlobalVariables.Porta 'DEFAULT PORT or first port 
    End Sub

    Private Sub OKclick(sender As Object, e As EventArgs) Handles OKButton.Click
        GlobalVariables.Form_ret_value = 0  'ACCEPT VALUE
        Me.Close()
        GlobalVariables.Porta = CStr(CombPort.SelectedItem)
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        GlobalVariables.Form_ret_value = 2  'GO BACK
        Me.Close()
    End Sub

    Private Sub Refresh_Button_Click(sender As Object, e As EventArgs) Handles Refresh_Button.Click
        Loadports()
    End Sub
End Class
