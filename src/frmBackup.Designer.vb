<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBackup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdBackup As System.Windows.Forms.Button
    Friend WithEvents lbDesc As System.Windows.Forms.Label
    Friend WithEvents cmdBackHistory As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lbBackupHistory As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbBackupStatus As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents lbBrowse As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmBackup))
        Me.cmdBackup = New System.Windows.Forms.Button
        Me.lbDesc = New System.Windows.Forms.Label
        Me.cmdBackHistory = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lbBackupHistory = New System.Windows.Forms.Label
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbBackupStatus = New System.Windows.Forms.Label
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.lbBrowse = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBackup
        '
        Me.cmdBackup.Location = New System.Drawing.Point(64, 64)
        Me.cmdBackup.Name = "cmdBackup"
        Me.cmdBackup.Size = New System.Drawing.Size(112, 23)
        Me.cmdBackup.TabIndex = 0
        Me.cmdBackup.Text = "Backup"
        '
        'lbDesc
        '
        Me.lbDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbDesc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDesc.Location = New System.Drawing.Point(16, 16)
        Me.lbDesc.Name = "lbDesc"
        Me.lbDesc.Size = New System.Drawing.Size(434, 32)
        Me.lbDesc.TabIndex = 1
        Me.lbDesc.Text = "This process will backup all the MelsaNor .Net applications."
        '
        'cmdBackHistory
        '
        Me.cmdBackHistory.Location = New System.Drawing.Point(184, 64)
        Me.cmdBackHistory.Name = "cmdBackHistory"
        Me.cmdBackHistory.Size = New System.Drawing.Size(112, 23)
        Me.cmdBackHistory.TabIndex = 2
        Me.cmdBackHistory.Text = "Backup History"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(312, 64)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(96, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'lbBackupHistory
        '
        Me.lbBackupHistory.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBackupHistory.Location = New System.Drawing.Point(16, 129)
        Me.lbBackupHistory.Name = "lbBackupHistory"
        Me.lbBackupHistory.TabIndex = 4
        Me.lbBackupHistory.Text = "Backup History:"
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(16, 150)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(432, 163)
        Me.ListView1.TabIndex = 5
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Date"
        Me.ColumnHeader1.Width = 76
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Backup Path"
        Me.ColumnHeader2.Width = 472
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Please select folder to backup MelsaNor .Net Applications"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbBackupStatus)
        Me.GroupBox1.Location = New System.Drawing.Point(392, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 80)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'lbBackupStatus
        '
        Me.lbBackupStatus.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBackupStatus.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbBackupStatus.Location = New System.Drawing.Point(32, 18)
        Me.lbBackupStatus.Name = "lbBackupStatus"
        Me.lbBackupStatus.Size = New System.Drawing.Size(352, 40)
        Me.lbBackupStatus.TabIndex = 0
        Me.lbBackupStatus.Text = "Please wait. Backup process is running ..."
        Me.lbBackupStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(376, 326)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(72, 23)
        Me.cmdBrowse.TabIndex = 7
        Me.cmdBrowse.Text = "Browse"
        '
        'lbBrowse
        '
        Me.lbBrowse.Location = New System.Drawing.Point(16, 321)
        Me.lbBrowse.Name = "lbBrowse"
        Me.lbBrowse.Size = New System.Drawing.Size(352, 32)
        Me.lbBrowse.TabIndex = 8
        Me.lbBrowse.Text = "Select backup path above and click Browse button to browse to that folder."
        '
        'frmBackup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(466, 375)
        Me.Controls.Add(Me.lbBrowse)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.lbBackupHistory)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdBackHistory)
        Me.Controls.Add(Me.lbDesc)
        Me.Controls.Add(Me.cmdBackup)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBackup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Backup MelsaNor .Net Applications"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
