<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formT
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DGV_Vanes = New System.Windows.Forms.DataGridView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.vane = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.node = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.L_MIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MAX_L = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PLS_LIT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Delay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Humidity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sensor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rain = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGV_Vanes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_Vanes
        '
        Me.DGV_Vanes.AllowUserToResizeColumns = False
        Me.DGV_Vanes.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Vanes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_Vanes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Vanes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.vane, Me.node, Me.L_MIN, Me.MAX_L, Me.PLS_LIT, Me.Delay, Me.Humidity, Me.Sensor, Me.Rain, Me.Descr})
        Me.DGV_Vanes.Location = New System.Drawing.Point(20, 50)
        Me.DGV_Vanes.Name = "DGV_Vanes"
        Me.DGV_Vanes.RowHeadersVisible = False
        Me.DGV_Vanes.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Vanes.Size = New System.Drawing.Size(859, 539)
        Me.DGV_Vanes.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(681, 595)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(107, 38)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "ΑΠΟΘΗΚΕΥΣΗ ΚΑΙ ΕΞΟΔΟΣ"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(811, 595)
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
        Me.Label1.Text = "H ΡΟΗ δίνεται σε ΛΙΤΡΑ / ΛΕΠΤΟ ,  Η καθυστέρηση  έλεγχου ροής δίνεται σε  δευτερόλεπτ" & _
    "α."
        '
        'vane
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.vane.DefaultCellStyle = DataGridViewCellStyle2
        Me.vane.HeaderText = "ΒΑΝΑ"
        Me.vane.MaxInputLength = 3
        Me.vane.Name = "vane"
        Me.vane.ReadOnly = True
        Me.vane.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.vane.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.vane.Width = 50
        '
        'node
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N0"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.node.DefaultCellStyle = DataGridViewCellStyle3
        Me.node.HeaderText = "ΚΟΜΒΟΣ"
        Me.node.MaxInputLength = 3
        Me.node.Name = "node"
        Me.node.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.node.Width = 60
        '
        'L_MIN
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.L_MIN.DefaultCellStyle = DataGridViewCellStyle4
        Me.L_MIN.HeaderText = "ΕΛΑΧΙΣΤΗ ΡΟΗ"
        Me.L_MIN.MaxInputLength = 3
        Me.L_MIN.Name = "L_MIN"
        Me.L_MIN.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.L_MIN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.L_MIN.Width = 60
        '
        'MAX_L
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.MAX_L.DefaultCellStyle = DataGridViewCellStyle5
        Me.MAX_L.HeaderText = "ΜΕΓΙΣΤΗ ΡΟΗ"
        Me.MAX_L.MaxInputLength = 3
        Me.MAX_L.Name = "MAX_L"
        Me.MAX_L.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MAX_L.Width = 60
        '
        'PLS_LIT
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PLS_LIT.DefaultCellStyle = DataGridViewCellStyle6
        Me.PLS_LIT.HeaderText = "ΠΑΛΜΟΙ / ΛΙΤΡΟ"
        Me.PLS_LIT.MaxInputLength = 4
        Me.PLS_LIT.Name = "PLS_LIT"
        Me.PLS_LIT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PLS_LIT.Width = 60
        '
        'Delay
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Delay.DefaultCellStyle = DataGridViewCellStyle7
        Me.Delay.HeaderText = "ΚΑΘΥΣΤ. ΕΛΕΓΧΟΥ ΡΟΗΣ"
        Me.Delay.Name = "Delay"
        Me.Delay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Delay.Width = 60
        '
        'Humidity
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Humidity.DefaultCellStyle = DataGridViewCellStyle8
        Me.Humidity.HeaderText = "% ΥΓΡΑ ΣΙΑΣ"
        Me.Humidity.Name = "Humidity"
        Me.Humidity.Width = 40
        '
        'Sensor
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Sensor.DefaultCellStyle = DataGridViewCellStyle9
        Me.Sensor.HeaderText = "ΚΟΜΒΟΣ ΑΙΣΘΗ ΤΗΡΑ"
        Me.Sensor.Name = "Sensor"
        Me.Sensor.Width = 50
        '
        'Rain
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Rain.DefaultCellStyle = DataGridViewCellStyle10
        Me.Rain.HeaderText = "ΒΡΟΧΗ"
        Me.Rain.Name = "Rain"
        Me.Rain.Width = 50
        '
        'Descr
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Descr.DefaultCellStyle = DataGridViewCellStyle11
        Me.Descr.HeaderText = "ΠΕΡΓΡΑΦΗ"
        Me.Descr.MaxInputLength = 80
        Me.Descr.Name = "Descr"
        Me.Descr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Descr.Width = 340
        '
        'formT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(893, 647)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DGV_Vanes)
        Me.Name = "formT"
        Me.Text = "ΡΥΘΜΙΣΕΙΣ  ΕΓΚΑΤΑΣΤΑΣΗΣ"
        CType(Me.DGV_Vanes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DGV_Vanes As DataGridView
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents vane As DataGridViewTextBoxColumn
    Friend WithEvents node As DataGridViewTextBoxColumn
    Friend WithEvents L_MIN As DataGridViewTextBoxColumn
    Friend WithEvents MAX_L As DataGridViewTextBoxColumn
    Friend WithEvents PLS_LIT As DataGridViewTextBoxColumn
    Friend WithEvents Delay As DataGridViewTextBoxColumn
    Friend WithEvents Humidity As DataGridViewTextBoxColumn
    Friend WithEvents Sensor As DataGridViewTextBoxColumn
    Friend WithEvents Rain As DataGridViewTextBoxColumn
    Friend WithEvents Descr As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Label
End Class
