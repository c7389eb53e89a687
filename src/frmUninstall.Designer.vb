Partial Class frmUninstall
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbUninstall As System.Windows.Forms.Label
    Friend WithEvents CheckBoxUninstallAll As System.Windows.Forms.CheckBox
    Friend WithEvents cmdUninstall As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.lbUninstall = New System.Windows.Forms.Label
        Me.CheckBoxUninstallAll = New System.Windows.Forms.CheckBox
        Me.cmdUninstall = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.Location = New System.Drawing.Point(24, 64)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(288, 184)
        Me.ListView1.TabIndex = 2
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 254
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "aa"
        Me.ColumnHeader2.Width = 0
        '
        'lbUninstall
        '
        Me.lbUninstall.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUninstall.Location = New System.Drawing.Point(16, 16)
        Me.lbUninstall.Name = "lbUninstall"
        Me.lbUninstall.Size = New System.Drawing.Size(352, 32)
        Me.lbUninstall.TabIndex = 3
        Me.lbUninstall.Text = "Please select the MelsaNor programs below and click on Uninstall button to unins" & _
        "tall it."
        '
        'CheckBoxUninstallAll
        '
        Me.CheckBoxUninstallAll.Location = New System.Drawing.Point(24, 256)
        Me.CheckBoxUninstallAll.Name = "CheckBoxUninstallAll"
        Me.CheckBoxUninstallAll.Size = New System.Drawing.Size(288, 24)
        Me.CheckBoxUninstallAll.TabIndex = 4
        Me.CheckBoxUninstallAll.Text = "Uninstall All MelsaNor programs and engine files."
        '
        'cmdUninstall
        '
        Me.cmdUninstall.Location = New System.Drawing.Point(336, 64)
        Me.cmdUninstall.Name = "cmdUninstall"
        Me.cmdUninstall.TabIndex = 5
        Me.cmdUninstall.Text = "&Uninstall"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(336, 96)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmUninstall
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(426, 287)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdUninstall)
        Me.Controls.Add(Me.CheckBoxUninstallAll)
        Me.Controls.Add(Me.lbUninstall)
        Me.Controls.Add(Me.ListView1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUninstall"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Uninstall MelsaNor Programs"
        Me.ResumeLayout(False)

    End Sub

End Class
