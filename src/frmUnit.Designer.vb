Partial Class frmUnit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbInputUnit As System.Windows.Forms.ComboBox
    Friend WithEvents cbOutputUnit As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUnit))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbInputUnit = New System.Windows.Forms.ComboBox
        Me.cbOutputUnit = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Input"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Output"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbInputUnit
        '
        Me.cbInputUnit.Items.AddRange(New Object() {"USA", "Metric", "USA2"})
        Me.cbInputUnit.Location = New System.Drawing.Point(104, 25)
        Me.cbInputUnit.Name = "cbInputUnit"
        Me.cbInputUnit.Size = New System.Drawing.Size(136, 21)
        Me.cbInputUnit.TabIndex = 4
        Me.cbInputUnit.Text = "Metric"
        '
        'cbOutputUnit
        '
        Me.cbOutputUnit.Items.AddRange(New Object() {"USA", "Metric", "USA2"})
        Me.cbOutputUnit.Location = New System.Drawing.Point(104, 73)
        Me.cbOutputUnit.Name = "cbOutputUnit"
        Me.cbOutputUnit.Size = New System.Drawing.Size(136, 21)
        Me.cbOutputUnit.TabIndex = 5
        Me.cbOutputUnit.Text = "Metric"
        '
        'frmUnit
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(272, 126)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbOutputUnit, Me.cbInputUnit, Me.Label2, Me.Label1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUnit"
        Me.Text = "Unit"
        Me.ResumeLayout(False)

    End Sub

End Class
