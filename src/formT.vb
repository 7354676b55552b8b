''' <summary>
''' Shows the vane parameters from GlobalVariables.vanepar in an editable grid, one row per vane
''' starting at index 1, and writes the edited cells back when Button1 is pressed. Load_Vanes_Table
''' and Update_Vanes walk rows in the same order, so grid row n maps to vanepar(n). The Technician
''' flag controls whether columns 1 and 4 are editable, and whether Vnode is written back. SaveRFS
''' tells the caller whether the form closed through Button1 (True) or Button2 (False).
''' </summary>
Public Class formT
        Dim rowIndex As Integer = 0

    Private Sub formT_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If GlobalVariables.Technician Then
            DGV_Vanes.Columns(1).ReadOnly = False
            DGV_Vanes.Columns(4).ReadOnly = False
        Else
            DGV_Vanes.Columns(1).ReadOnly = True
            DGV_Vanes.Columns(4).ReadOnly = True
        End If

        Load_Vanes_Table()
    End Sub

    Private Sub Load_Vanes_Table()
        Dim vane_POS As Integer = 0


        ' Rows are removed from the bottom up, starting above the grid's trailing new-entry row,
        ' so each index still points at a row when it is removed.
        If DGV_Vanes.Rows.Count > 2 Then
            For rowIndex As Integer = DGV_Vanes.Rows.Count - 2 To 0 Step -1
                DGV_Vanes.Rows.RemoveAt(rowIndex)
            Next
        End If

        ' Index 0 is never shown: with Vane_no of 5 the grid gets vanes 1 to 4, and column 0 holds
        ' that index.
        For i As Integer = 1 To GlobalVariables.Vane_no - 1

            Dim sline() As String = {i.ToString, GlobalVariables.vanepar(i).Vnode.ToString, GlobalVariables.vanepar(i).Minflow.ToString, GlobalVariables.vanepar(i).Maxflow.ToString, GlobalVariables.vanepar(i).PpLit.ToString, GlobalVariables.vanepar(i).Ch_Delay.ToString, GlobalVariables.vanepar(i).Humidity.ToString, GlobalVariables.vanepar(i).Sensor.ToString, GlobalVariables.vanepar(i).Rain.ToString, GlobalVariables.vanepar(i).Vdescr}

            DGV_Vanes.Rows.Add(sline)

        Next

    End Sub

    Private Sub Update_Vanes()

        Dim RowNumber As Integer = 1

        Dim row As DataGridViewRow

        For Each row In DGV_Vanes.Rows

            ' Reaching the empty new-entry row ends the copy, so no blank vane is written.
            If row.IsNewRow Then Return
            ' This matches the columns unlocked in formT_Load.
            If GlobalVariables.Technician Then GlobalVariables.vanepar(RowNumber).Vnode = CShort(row.Cells(1).Value)
            ' Non-numeric text or values beyond the Short range throw here; Button1_Click then
            ' puts the earlier rows back.
            GlobalVariables.vanepar(RowNumber).Minflow = CShort(row.Cells(2).Value)
            GlobalVariables.vanepar(RowNumber).Maxflow = CShort(row.Cells(3).Value)
            GlobalVariables.vanepar(RowNumber).PpLit = CShort(row.Cells(4).Value)
            GlobalVariables.vanepar(RowNumber).Ch_Delay = CShort(row.Cells(5).Value)
            GlobalVariables.vanepar(RowNumber).Humidity = CShort(row.Cells(6).Value)
            GlobalVariables.vanepar(RowNumber).Sensor = CShort(row.Cells(7).Value)
            GlobalVariables.vanepar(RowNumber).Rain = CShort(row.Cells(8).Value)
            GlobalVariables.vanepar(RowNumber).Vdescr = CStr(row.Cells(9).Value)

            RowNumber += 1
        Next

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The snapshot is taken before any row is written, so a failure partway through can be
        ' undone.
        Dim stored() As GlobalVariables.vpar = CType(GlobalVariables.vanepar.Clone(), GlobalVariables.vpar())
        Try
            Update_Vanes()
        Catch ex As Exception
            ' A cell that is no number leaves every vane as it was and the grid open.
            stored.CopyTo(GlobalVariables.vanepar, 0)
            MessageBox.Show(ex.Message)
            Return
        End Try
        GlobalVariables.SaveRFS = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Update_Vanes is never called here, so grid edits stay out of vanepar.
        GlobalVariables.SaveRFS = False
        Me.Close()
    End Sub

    Private Sub DGV_Vanes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Vanes.CellContentClick

    End Sub
End Class
