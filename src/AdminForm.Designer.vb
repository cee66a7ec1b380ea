<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdminForm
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
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.btnManageUsers = New System.Windows.Forms.Button()
        Me.btnSetStorePath = New System.Windows.Forms.Button()
        Me.lblStorepath = New System.Windows.Forms.Label()
        Me.txtDCNumber = New System.Windows.Forms.TextBox()
        Me.btnSaveDCNumber = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.btnEditSKU = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(12, 12)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(91, 23)
        Me.btnBrowse.TabIndex = 0
        Me.btnBrowse.Text = "Select SKU File"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(109, 17)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(0, 13)
        Me.lblPath.TabIndex = 1
        '
        'btnManageUsers
        '
        Me.btnManageUsers.Location = New System.Drawing.Point(12, 149)
        Me.btnManageUsers.Name = "btnManageUsers"
        Me.btnManageUsers.Size = New System.Drawing.Size(91, 25)
        Me.btnManageUsers.TabIndex = 2
        Me.btnManageUsers.Text = "Manage Users"
        Me.btnManageUsers.UseVisualStyleBackColor = True
        '
        'btnSetStorePath
        '
        Me.btnSetStorePath.Location = New System.Drawing.Point(12, 41)
        Me.btnSetStorePath.Name = "btnSetStorePath"
        Me.btnSetStorePath.Size = New System.Drawing.Size(91, 25)
        Me.btnSetStorePath.TabIndex = 3
        Me.btnSetStorePath.Text = "Stores List"
        Me.btnSetStorePath.UseVisualStyleBackColor = True
        '
        'lblStorepath
        '
        Me.lblStorepath.AutoSize = True
        Me.lblStorepath.Location = New System.Drawing.Point(109, 47)
        Me.lblStorepath.Name = "lblStorepath"
        Me.lblStorepath.Size = New System.Drawing.Size(0, 13)
        Me.lblStorepath.TabIndex = 4
        '
        'txtDCNumber
        '
        Me.txtDCNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDCNumber.Location = New System.Drawing.Point(13, 72)
        Me.txtDCNumber.Name = "txtDCNumber"
        Me.txtDCNumber.Size = New System.Drawing.Size(90, 20)
        Me.txtDCNumber.TabIndex = 5
        Me.txtDCNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSaveDCNumber
        '
        Me.btnSaveDCNumber.Location = New System.Drawing.Point(109, 72)
        Me.btnSaveDCNumber.Name = "btnSaveDCNumber"
        Me.btnSaveDCNumber.Size = New System.Drawing.Size(104, 20)
        Me.btnSaveDCNumber.TabIndex = 6
        Me.btnSaveDCNumber.Text = "Save DC Number"
        Me.btnSaveDCNumber.UseVisualStyleBackColor = True
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(553, 155)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(0, 13)
        Me.lblVersion.TabIndex = 7
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnEditSKU
        '
        Me.btnEditSKU.Location = New System.Drawing.Point(12, 98)
        Me.btnEditSKU.Name = "btnEditSKU"
        Me.btnEditSKU.Size = New System.Drawing.Size(91, 23)
        Me.btnEditSKU.TabIndex = 8
        Me.btnEditSKU.Text = "Modify SKU"
        Me.btnEditSKU.UseVisualStyleBackColor = True
        '
        'AdminForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(648, 180)
        Me.Controls.Add(Me.btnEditSKU)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.btnSaveDCNumber)
        Me.Controls.Add(Me.txtDCNumber)
        Me.Controls.Add(Me.lblStorepath)
        Me.Controls.Add(Me.btnSetStorePath)
        Me.Controls.Add(Me.btnManageUsers)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.btnBrowse)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdminForm"
        Me.ShowIcon = False
        Me.Text = "Admin Panel"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents btnManageUsers As System.Windows.Forms.Button
    Friend WithEvents btnSetStorePath As System.Windows.Forms.Button
    Friend WithEvents lblStorepath As System.Windows.Forms.Label
    Friend WithEvents txtDCNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveDCNumber As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents btnEditSKU As System.Windows.Forms.Button
End Class
