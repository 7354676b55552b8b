Public Class Form4

    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Load_Programs_Table()
    End Sub

    ''' <summary>
    ''' The programs and the groups 1 to Group_no, with the fields Saveprogram writes.
    ''' </summary>
    Private Sub Load_Programs_Table()
        For Each prog As GlobalVariables.Wprogramm In Wprograms
            DGV_Programs.Rows.Add(New String() {prog.progno.ToString, prog.Ugroup.ToString, prog.time.ToString("HH:mm"), prog.Dperc.ToString, prog.Every.ToString, prog.Day.ToString})
        Next
        ' The groups grid has a fixed row per group, so the user adds no rows to it.
        DGV_Groups.AllowUserToAddRows = False
        For i As Integer = 1 To Group_no
            DGV_Groups.Rows.Add(New String() {i.ToString, Grouppar(i).Multi.ToString, Grouppar(i).Vperc.ToString, Grouppar(i).Vstring})
        Next
    End Sub

    Private Sub Update_Programs()
        Dim prog As GlobalVariables.Wprogramm
        Dim row As DataGridViewRow

        ' Non-numeric text or a start that is no time throws here, as in formT; Button1_Click
        ' then puts the programs and groups back.
        Wprograms.Clear()
        For Each row In DGV_Programs.Rows
            If row.IsNewRow Then Exit For
            prog.progno = CInt(row.Cells(0).Value)
            prog.Ugroup = CInt(row.Cells(1).Value)
            prog.time = TimeValue(CStr(row.Cells(2).Value))
            prog.Dperc = CByte(row.Cells(3).Value)
            prog.Every = CByte(row.Cells(4).Value)
            prog.Day = CByte(row.Cells(5).Value)
            Wprograms.Add(prog)
        Next
        For Each row In DGV_Groups.Rows
            Dim i As Integer = CInt(row.Cells(0).Value)
            Grouppar(i).Multi = CShort(row.Cells(1).Value)
            Grouppar(i).Vperc = CShort(row.Cells(2).Value)
            Grouppar(i).Vstring = CStr(row.Cells(3).Value)
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim programs As New List(Of GlobalVariables.Wprogramm)(Wprograms)
        Dim groups() As GlobalVariables.Gpar = CType(Grouppar.Clone(), GlobalVariables.Gpar())
        Try
            Update_Programs()
        Catch ex As Exception
            ' A cell that is no number or time leaves the programs as they were and the grids open.
            Wprograms.Clear()
            Wprograms.AddRange(programs)
            groups.CopyTo(Grouppar, 0)
            MessageBox.Show(ex.Message)
            Return
        End Try
        SaveRFS = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        SaveRFS = False
        Me.Close()
    End Sub
End Class
