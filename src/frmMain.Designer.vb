Partial Class frmMain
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
    Friend WithEvents cmdLaunch As System.Windows.Forms.Button
    Friend WithEvents cmdBackup As System.Windows.Forms.Button
    Friend WithEvents cmdChkReq As System.Windows.Forms.Button
    Friend WithEvents cmdSkin As System.Windows.Forms.Button
    Friend WithEvents cmdUninstall As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.cmdLaunch = New System.Windows.Forms.Button
        Me.cmdBackup = New System.Windows.Forms.Button
        Me.cmdChkReq = New System.Windows.Forms.Button
        Me.cmdSkin = New System.Windows.Forms.Button
        Me.cmdUninstall = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(16, 16)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(296, 224)
        Me.ListView1.TabIndex = 0
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Program"
        Me.ColumnHeader1.Width = 270
        '
        'cmdLaunch
        '
        Me.cmdLaunch.Location = New System.Drawing.Point(328, 16)
        Me.cmdLaunch.Name = "cmdLaunch"
        Me.cmdLaunch.Size = New System.Drawing.Size(136, 23)
        Me.cmdLaunch.TabIndex = 1
        Me.cmdLaunch.Text = "&Launch"
        '
        'cmdBackup
        '
        Me.cmdBackup.Location = New System.Drawing.Point(328, 64)
        Me.cmdBackup.Name = "cmdBackup"
        Me.cmdBackup.Size = New System.Drawing.Size(136, 23)
        Me.cmdBackup.TabIndex = 2
        Me.cmdBackup.Text = "Backup"
        '
        'cmdChkReq
        '
        Me.cmdChkReq.Location = New System.Drawing.Point(328, 96)
        Me.cmdChkReq.Name = "cmdChkReq"
        Me.cmdChkReq.Size = New System.Drawing.Size(136, 23)
        Me.cmdChkReq.TabIndex = 3
        Me.cmdChkReq.Text = "Check Requirement"
        '
        'cmdSkin
        '
        Me.cmdSkin.Location = New System.Drawing.Point(328, 128)
        Me.cmdSkin.Name = "cmdSkin"
        Me.cmdSkin.Size = New System.Drawing.Size(136, 23)
        Me.cmdSkin.TabIndex = 4
        Me.cmdSkin.Text = "Program Skin"
        '
        'cmdUninstall
        '
        Me.cmdUninstall.Location = New System.Drawing.Point(328, 160)
        Me.cmdUninstall.Name = "cmdUninstall"
        Me.cmdUninstall.Size = New System.Drawing.Size(136, 23)
        Me.cmdUninstall.TabIndex = 5
        Me.cmdUninstall.Text = "Uninstall"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(480, 256)
        Me.Controls.Add(Me.cmdUninstall)
        Me.Controls.Add(Me.cmdSkin)
        Me.Controls.Add(Me.cmdChkReq)
        Me.Controls.Add(Me.cmdBackup)
        Me.Controls.Add(Me.cmdLaunch)
        Me.Controls.Add(Me.ListView1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MelsaNor Launchpad"
        Me.ResumeLayout(False)

    End Sub

End Class
