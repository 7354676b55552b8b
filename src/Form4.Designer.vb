<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form4
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DGV_Programs = New System.Windows.Forms.DataGridView()
        Me.DGV_Groups = New System.Windows.Forms.DataGridView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Prog_no = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Prog_group = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Prog_start = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Prog_perc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Prog_every = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Prog_day = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Group_num = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Group_multi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Group_perc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Group_vanes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGV_Programs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_Groups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_Programs
        '
        Me.DGV_Programs.AllowUserToResizeRows = False
        Me.DGV_Programs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Programs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Prog_no, Me.Prog_group, Me.Prog_start, Me.Prog_perc, Me.Prog_every, Me.Prog_day})
        Me.DGV_Programs.Location = New System.Drawing.Point(20, 20)
        Me.DGV_Programs.Name = "DGV_Programs"
        Me.DGV_Programs.RowHeadersVisible = False
        Me.DGV_Programs.Size = New System.Drawing.Size(345, 569)
        '
        'Prog_no
        '
        Me.Prog_no.HeaderText = "ΠΡΟΓΡ."
        Me.Prog_no.Name = "Prog_no"
        Me.Prog_no.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Prog_no.Width = 50
        '
        'Prog_group
        '
        Me.Prog_group.HeaderText = "ΟΜΑΔΑ"
        Me.Prog_group.Name = "Prog_group"
        Me.Prog_group.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Prog_group.Width = 50
        '
        'Prog_start
        '
        Me.Prog_start.HeaderText = "ΑΡΧΗ"
        Me.Prog_start.Name = "Prog_start"
        Me.Prog_start.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Prog_start.Width = 60
        '
        'Prog_perc
        '
        Me.Prog_perc.HeaderText = "ΔΙΑΡΚΕΙΑ %"
        Me.Prog_perc.Name = "Prog_perc"
        Me.Prog_perc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Prog_perc.Width = 70
        '
        'Prog_every
        '
        Me.Prog_every.HeaderText = "ΚΑΘΕ"
        Me.Prog_every.Name = "Prog_every"
        Me.Prog_every.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Prog_every.Width = 50
        '
        'Prog_day
        '
        Me.Prog_day.HeaderText = "ΗΜΕΡΑ"
        Me.Prog_day.Name = "Prog_day"
        Me.Prog_day.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Prog_day.Width = 50
        '
        'DGV_Groups
        '
        Me.DGV_Groups.AllowUserToResizeRows = False
        Me.DGV_Groups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Groups.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Group_num, Me.Group_multi, Me.Group_perc, Me.Group_vanes})
        Me.DGV_Groups.Location = New System.Drawing.Point(385, 20)
        Me.DGV_Groups.Name = "DGV_Groups"
        Me.DGV_Groups.RowHeadersVisible = False
        Me.DGV_Groups.Size = New System.Drawing.Size(530, 569)
        '
        'Group_num
        '
        Me.Group_num.HeaderText = "ΟΜΑΔΑ"
        Me.Group_num.Name = "Group_num"
        Me.Group_num.ReadOnly = True
        Me.Group_num.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Group_num.Width = 50
        '
        'Group_multi
        '
        Me.Group_multi.HeaderText = "ΜΑΖΙ"
        Me.Group_multi.Name = "Group_multi"
        Me.Group_multi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Group_multi.Width = 50
        '
        'Group_perc
        '
        Me.Group_perc.HeaderText = "%"
        Me.Group_perc.Name = "Group_perc"
        Me.Group_perc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Group_perc.Width = 50
        '
        'Group_vanes
        '
        Me.Group_vanes.HeaderText = "ΒΑΝΑ/ΔΙΑΡΚΕΙΑ ..."
        Me.Group_vanes.Name = "Group_vanes"
        Me.Group_vanes.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Group_vanes.Width = 360
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(717, 595)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(107, 38)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "ΑΠΟΘΗΚΕΥΣΗ ΚΑΙ ΕΞΟΔΟΣ"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(847, 595)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(68, 38)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "ΕΞΟΔΟΣ"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 595)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(472, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Η ΑΡΧΗ δίνεται σε ΩΩ:ΛΛ, οι ΒΑΝΕΣ της ομάδας ως ΒΑΝΑ=ΛΛ:ΔΔ χωρισμένες με ""/""."
        '
        'Form4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(935, 647)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DGV_Groups)
        Me.Controls.Add(Me.DGV_Programs)
        Me.Name = "Form4"
        Me.Text = "ΣΥΝΤΑΞΗ ΠΡΟΓΡΑΜΜΑΤΟΣ"
        CType(Me.DGV_Programs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_Groups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DGV_Programs As DataGridView
    Friend WithEvents DGV_Groups As DataGridView
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Prog_no As DataGridViewTextBoxColumn
    Friend WithEvents Prog_group As DataGridViewTextBoxColumn
    Friend WithEvents Prog_start As DataGridViewTextBoxColumn
    Friend WithEvents Prog_perc As DataGridViewTextBoxColumn
    Friend WithEvents Prog_every As DataGridViewTextBoxColumn
    Friend WithEvents Prog_day As DataGridViewTextBoxColumn
    Friend WithEvents Group_num As DataGridViewTextBoxColumn
    Friend WithEvents Group_multi As DataGridViewTextBoxColumn
    Friend WithEvents Group_perc As DataGridViewTextBoxColumn
    Friend WithEvents Group_vanes As DataGridViewTextBoxColumn
End Class
