<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StoreLookupForm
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
        Me.txtStore = New System.Windows.Forms.TextBox()
        Me.dgvStores = New System.Windows.Forms.DataGridView()
        Me.txtDoor = New System.Windows.Forms.TextBox()
        Me.txtPts = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.dgvStores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtStore
        '
        Me.txtStore.Location = New System.Drawing.Point(119, 8)
        Me.txtStore.Name = "txtStore"
        Me.txtStore.Size = New System.Drawing.Size(205, 20)
        Me.txtStore.TabIndex = 0
        '
        'dgvStores
        '
        Me.dgvStores.AllowUserToAddRows = False
        Me.dgvStores.AllowUserToDeleteRows = False
        Me.dgvStores.AllowUserToResizeColumns = False
        Me.dgvStores.AllowUserToResizeRows = False
        Me.dgvStores.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvStores.Location = New System.Drawing.Point(10, 84)
        Me.dgvStores.Name = "dgvStores"
        Me.dgvStores.ReadOnly = True
        Me.dgvStores.Size = New System.Drawing.Size(595, 354)
        Me.dgvStores.TabIndex = 4
        Me.dgvStores.TabStop = False
        '
        'txtDoor
        '
        Me.txtDoor.Location = New System.Drawing.Point(119, 33)
        Me.txtDoor.Name = "txtDoor"
        Me.txtDoor.Size = New System.Drawing.Size(205, 20)
        Me.txtDoor.TabIndex = 1
        '
        'txtPts
        '
        Me.txtPts.Location = New System.Drawing.Point(119, 58)
        Me.txtPts.Name = "txtPts"
        Me.txtPts.Size = New System.Drawing.Size(205, 20)
        Me.txtPts.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Store Number:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Door Location:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "PTS Location:"
        '
        'StoreLookupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(615, 450)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPts)
        Me.Controls.Add(Me.txtDoor)
        Me.Controls.Add(Me.dgvStores)
        Me.Controls.Add(Me.txtStore)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StoreLookupForm"
        Me.Text = "Store Lookup"
        CType(Me.dgvStores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtStore As System.Windows.Forms.TextBox
    Friend WithEvents dgvStores As System.Windows.Forms.DataGridView
    Friend WithEvents txtDoor As System.Windows.Forms.TextBox
    Friend WithEvents txtPts As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
