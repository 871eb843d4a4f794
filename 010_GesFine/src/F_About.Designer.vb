<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_About
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LicenseLabel = New System.Windows.Forms.Label()
        Me.LicenseLink = New System.Windows.Forms.LinkLabel()
        Me.DirectoryLabel = New System.Windows.Forms.Label()
        Me.SqliteLabel = New System.Windows.Forms.Label()
        Me.BackupDirectoryLabel = New System.Windows.Forms.Label()
        Me.DataDirectoryLabel = New System.Windows.Forms.Label()
        Me.DataVersionLabel = New System.Windows.Forms.Label()
        Me.BackupLabel = New System.Windows.Forms.Label()
        Me.DataLabel = New System.Windows.Forms.Label()
        Me.AuthorLabel = New System.Windows.Forms.Label()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.FrameworkLabel = New System.Windows.Forms.Label()
        Me.OsLabel = New System.Windows.Forms.Label()
        Me.AuthorLink = New System.Windows.Forms.Label()
        Me.IpLabel = New System.Windows.Forms.Label()
        Me.LicenseLogoLabel = New System.Windows.Forms.Label()
        Me.VersionContentLabel = New System.Windows.Forms.Label()
        Me.DirectoryContentLabel = New System.Windows.Forms.Label()
        Me.DataVersionContentLabel = New System.Windows.Forms.Label()
        Me.DataDirectoryContentLabel = New System.Windows.Forms.Label()
        Me.BackupDirectoryContentLabel = New System.Windows.Forms.Label()
        Me.OsContentLabel = New System.Windows.Forms.Label()
        Me.FrameworkContentLabel = New System.Windows.Forms.Label()
        Me.SqliteContentLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LicenseLabel
        '
        Me.LicenseLabel.AutoSize = True
        Me.LicenseLabel.BackColor = System.Drawing.Color.Transparent
        Me.LicenseLabel.ForeColor = System.Drawing.Color.White
        Me.LicenseLabel.Location = New System.Drawing.Point(30, 396)
        Me.LicenseLabel.Name = "L_License"
        Me.LicenseLabel.Size = New System.Drawing.Size(50, 13)
        Me.LicenseLabel.TabIndex = 21
        Me.LicenseLabel.Text = "License"
        Me.LicenseLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LicenseLink
        '
        Me.LicenseLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LicenseLink.AutoSize = True
        Me.LicenseLink.BackColor = System.Drawing.Color.Transparent
        Me.LicenseLink.Location = New System.Drawing.Point(173, 396)
        Me.LicenseLink.Name = "LL_License"
        Me.LicenseLink.Size = New System.Drawing.Size(44, 13)
        Me.LicenseLink.TabIndex = 22
        Me.LicenseLink.TabStop = True
        Me.LicenseLink.Text = "Gpl V3"
        '
        'DirectoryLabel
        '
        Me.DirectoryLabel.AutoSize = True
        Me.DirectoryLabel.BackColor = System.Drawing.Color.Transparent
        Me.DirectoryLabel.ForeColor = System.Drawing.Color.White
        Me.DirectoryLabel.Location = New System.Drawing.Point(59, 157)
        Me.DirectoryLabel.Name = "L_Directory"
        Me.DirectoryLabel.Size = New System.Drawing.Size(55, 13)
        Me.DirectoryLabel.TabIndex = 3
        Me.DirectoryLabel.Text = "Directory"
        Me.DirectoryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SqliteLabel
        '
        Me.SqliteLabel.AutoSize = True
        Me.SqliteLabel.BackColor = System.Drawing.Color.Transparent
        Me.SqliteLabel.ForeColor = System.Drawing.Color.White
        Me.SqliteLabel.Location = New System.Drawing.Point(30, 352)
        Me.SqliteLabel.Name = "L_SQLite"
        Me.SqliteLabel.Size = New System.Drawing.Size(45, 13)
        Me.SqliteLabel.TabIndex = 17
        Me.SqliteLabel.Text = "SQLite"
        Me.SqliteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BackupDirectoryLabel
        '
        Me.BackupDirectoryLabel.AutoSize = True
        Me.BackupDirectoryLabel.BackColor = System.Drawing.Color.Transparent
        Me.BackupDirectoryLabel.ForeColor = System.Drawing.Color.White
        Me.BackupDirectoryLabel.Location = New System.Drawing.Point(59, 269)
        Me.BackupDirectoryLabel.Name = "L_BackupDirectory"
        Me.BackupDirectoryLabel.Size = New System.Drawing.Size(55, 13)
        Me.BackupDirectoryLabel.TabIndex = 11
        Me.BackupDirectoryLabel.Text = "Directory"
        Me.BackupDirectoryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataDirectoryLabel
        '
        Me.DataDirectoryLabel.AutoSize = True
        Me.DataDirectoryLabel.BackColor = System.Drawing.Color.Transparent
        Me.DataDirectoryLabel.ForeColor = System.Drawing.Color.White
        Me.DataDirectoryLabel.Location = New System.Drawing.Point(59, 217)
        Me.DataDirectoryLabel.Name = "L_DataDirectory"
        Me.DataDirectoryLabel.Size = New System.Drawing.Size(55, 13)
        Me.DataDirectoryLabel.TabIndex = 8
        Me.DataDirectoryLabel.Text = "Directory"
        Me.DataDirectoryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataVersionLabel
        '
        Me.DataVersionLabel.AutoSize = True
        Me.DataVersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DataVersionLabel.ForeColor = System.Drawing.Color.White
        Me.DataVersionLabel.Location = New System.Drawing.Point(59, 198)
        Me.DataVersionLabel.Name = "L_DataVersion"
        Me.DataVersionLabel.Size = New System.Drawing.Size(48, 13)
        Me.DataVersionLabel.TabIndex = 6
        Me.DataVersionLabel.Text = "Version"
        Me.DataVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BackupLabel
        '
        Me.BackupLabel.AutoSize = True
        Me.BackupLabel.BackColor = System.Drawing.Color.Transparent
        Me.BackupLabel.ForeColor = System.Drawing.Color.White
        Me.BackupLabel.Location = New System.Drawing.Point(30, 252)
        Me.BackupLabel.Name = "L_Backup"
        Me.BackupLabel.Size = New System.Drawing.Size(50, 13)
        Me.BackupLabel.TabIndex = 10
        Me.BackupLabel.Text = "Backup"
        Me.BackupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataLabel
        '
        Me.DataLabel.AutoSize = True
        Me.DataLabel.BackColor = System.Drawing.Color.Transparent
        Me.DataLabel.ForeColor = System.Drawing.Color.White
        Me.DataLabel.Location = New System.Drawing.Point(30, 182)
        Me.DataLabel.Name = "L_Data"
        Me.DataLabel.Size = New System.Drawing.Size(36, 13)
        Me.DataLabel.TabIndex = 5
        Me.DataLabel.Text = "Data"
        Me.DataLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AuthorLabel
        '
        Me.AuthorLabel.AutoSize = True
        Me.AuthorLabel.BackColor = System.Drawing.Color.Transparent
        Me.AuthorLabel.ForeColor = System.Drawing.Color.White
        Me.AuthorLabel.Location = New System.Drawing.Point(30, 374)
        Me.AuthorLabel.Name = "L_Author"
        Me.AuthorLabel.Size = New System.Drawing.Size(44, 13)
        Me.AuthorLabel.TabIndex = 19
        Me.AuthorLabel.Text = "Author"
        Me.AuthorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.VersionLabel.ForeColor = System.Drawing.Color.White
        Me.VersionLabel.Location = New System.Drawing.Point(30, 135)
        Me.VersionLabel.Name = "L_Version"
        Me.VersionLabel.Size = New System.Drawing.Size(48, 13)
        Me.VersionLabel.TabIndex = 1
        Me.VersionLabel.Text = "Version"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrameworkLabel
        '
        Me.FrameworkLabel.AutoSize = True
        Me.FrameworkLabel.BackColor = System.Drawing.Color.Transparent
        Me.FrameworkLabel.ForeColor = System.Drawing.Color.White
        Me.FrameworkLabel.Location = New System.Drawing.Point(30, 330)
        Me.FrameworkLabel.Name = "L_Framework"
        Me.FrameworkLabel.Size = New System.Drawing.Size(80, 13)
        Me.FrameworkLabel.TabIndex = 15
        Me.FrameworkLabel.Text = ".Net Framework"
        Me.FrameworkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OsLabel
        '
        Me.OsLabel.AutoSize = True
        Me.OsLabel.BackColor = System.Drawing.Color.Transparent
        Me.OsLabel.ForeColor = System.Drawing.Color.White
        Me.OsLabel.Location = New System.Drawing.Point(30, 308)
        Me.OsLabel.Name = "L_OS"
        Me.OsLabel.Size = New System.Drawing.Size(28, 13)
        Me.OsLabel.TabIndex = 13
        Me.OsLabel.Text = "O.S."
        Me.OsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AuthorLink
        '
        Me.AuthorLink.AutoSize = True
        Me.AuthorLink.BackColor = System.Drawing.Color.Transparent
        Me.AuthorLink.ForeColor = System.Drawing.Color.White
        Me.AuthorLink.Location = New System.Drawing.Point(173, 374)
        Me.AuthorLink.Name = "LL_Author"
        Me.AuthorLink.Size = New System.Drawing.Size(38, 13)
        Me.AuthorLink.TabIndex = 20
        Me.AuthorLink.Text = "Brilero"
        Me.AuthorLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IpLabel
        '
        Me.IpLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IpLabel.BackColor = System.Drawing.Color.Transparent
        Me.IpLabel.ForeColor = System.Drawing.Color.White
        Me.IpLabel.Location = New System.Drawing.Point(441, 401)
        Me.IpLabel.Name = "L_IP"
        Me.IpLabel.Size = New System.Drawing.Size(177, 20)
        Me.IpLabel.TabIndex = 48
        Me.IpLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LicenseLogoLabel
        '
        Me.LicenseLogoLabel.BackColor = System.Drawing.Color.Transparent
        Me.LicenseLogoLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LicenseLogoLabel.Location = New System.Drawing.Point(530, 42)
        Me.LicenseLogoLabel.Name = "L_LicenseLogo"
        Me.LicenseLogoLabel.Size = New System.Drawing.Size(88, 31)
        Me.LicenseLogoLabel.TabIndex = 55
        Me.LicenseLogoLabel.Text = "GesFine"
        '
        'VersionContentLabel
        '
        Me.VersionContentLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VersionContentLabel.AutoSize = True
        Me.VersionContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.VersionContentLabel.ForeColor = System.Drawing.Color.White
        Me.VersionContentLabel.Location = New System.Drawing.Point(173, 135)
        Me.VersionContentLabel.Name = "L_VersionContent"
        Me.VersionContentLabel.Size = New System.Drawing.Size(44, 13)
        Me.VersionContentLabel.TabIndex = 2
        Me.VersionContentLabel.Text = "Label1"
        '
        'DirectoryContentLabel
        '
        Me.DirectoryContentLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DirectoryContentLabel.AutoSize = True
        Me.DirectoryContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.DirectoryContentLabel.ForeColor = System.Drawing.Color.White
        Me.DirectoryContentLabel.Location = New System.Drawing.Point(173, 157)
        Me.DirectoryContentLabel.Name = "L_DirectoryContent"
        Me.DirectoryContentLabel.Size = New System.Drawing.Size(44, 13)
        Me.DirectoryContentLabel.TabIndex = 4
        Me.DirectoryContentLabel.Text = "Label1"
        '
        'DataVersionContentLabel
        '
        Me.DataVersionContentLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataVersionContentLabel.AutoSize = True
        Me.DataVersionContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.DataVersionContentLabel.ForeColor = System.Drawing.Color.White
        Me.DataVersionContentLabel.Location = New System.Drawing.Point(173, 198)
        Me.DataVersionContentLabel.Name = "L_DataVersionContent"
        Me.DataVersionContentLabel.Size = New System.Drawing.Size(44, 13)
        Me.DataVersionContentLabel.TabIndex = 7
        Me.DataVersionContentLabel.Text = "Label1"
        '
        'DataDirectoryContentLabel
        '
        Me.DataDirectoryContentLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataDirectoryContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.DataDirectoryContentLabel.ForeColor = System.Drawing.Color.White
        Me.DataDirectoryContentLabel.Location = New System.Drawing.Point(173, 217)
        Me.DataDirectoryContentLabel.Name = "L_DataDirectoryContent"
        Me.DataDirectoryContentLabel.Size = New System.Drawing.Size(445, 32)
        Me.DataDirectoryContentLabel.TabIndex = 9
        Me.DataDirectoryContentLabel.Text = "Label1"
        '
        'BackupDirectoryContentLabel
        '
        Me.BackupDirectoryContentLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackupDirectoryContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.BackupDirectoryContentLabel.ForeColor = System.Drawing.Color.White
        Me.BackupDirectoryContentLabel.Location = New System.Drawing.Point(173, 269)
        Me.BackupDirectoryContentLabel.Name = "L_BackupDirectoryContent"
        Me.BackupDirectoryContentLabel.Size = New System.Drawing.Size(445, 32)
        Me.BackupDirectoryContentLabel.TabIndex = 12
        Me.BackupDirectoryContentLabel.Text = "Label1"
        '
        'OsContentLabel
        '
        Me.OsContentLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OsContentLabel.AutoSize = True
        Me.OsContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.OsContentLabel.ForeColor = System.Drawing.Color.White
        Me.OsContentLabel.Location = New System.Drawing.Point(173, 308)
        Me.OsContentLabel.Name = "L_OSContent"
        Me.OsContentLabel.Size = New System.Drawing.Size(44, 13)
        Me.OsContentLabel.TabIndex = 14
        Me.OsContentLabel.Text = "Label1"
        '
        'FrameworkContentLabel
        '
        Me.FrameworkContentLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameworkContentLabel.AutoSize = True
        Me.FrameworkContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.FrameworkContentLabel.ForeColor = System.Drawing.Color.White
        Me.FrameworkContentLabel.Location = New System.Drawing.Point(173, 330)
        Me.FrameworkContentLabel.Name = "L_FrameworkContent"
        Me.FrameworkContentLabel.Size = New System.Drawing.Size(44, 13)
        Me.FrameworkContentLabel.TabIndex = 16
        Me.FrameworkContentLabel.Text = "Label1"
        '
        'SqliteContentLabel
        '
        Me.SqliteContentLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SqliteContentLabel.AutoSize = True
        Me.SqliteContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.SqliteContentLabel.ForeColor = System.Drawing.Color.White
        Me.SqliteContentLabel.Location = New System.Drawing.Point(173, 352)
        Me.SqliteContentLabel.Name = "L_SQLiteCOntent"
        Me.SqliteContentLabel.Size = New System.Drawing.Size(44, 13)
        Me.SqliteContentLabel.TabIndex = 18
        Me.SqliteContentLabel.Text = "Label1"
        '
        'F_About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 459)
        Me.ControlBox = False
        Me.Controls.Add(Me.LicenseLogoLabel)
        Me.Controls.Add(Me.SqliteContentLabel)
        Me.Controls.Add(Me.FrameworkContentLabel)
        Me.Controls.Add(Me.OsContentLabel)
        Me.Controls.Add(Me.BackupDirectoryContentLabel)
        Me.Controls.Add(Me.DataDirectoryContentLabel)
        Me.Controls.Add(Me.DataVersionContentLabel)
        Me.Controls.Add(Me.DirectoryContentLabel)
        Me.Controls.Add(Me.VersionContentLabel)
        Me.Controls.Add(Me.IpLabel)
        Me.Controls.Add(Me.AuthorLink)
        Me.Controls.Add(Me.LicenseLabel)
        Me.Controls.Add(Me.LicenseLink)
        Me.Controls.Add(Me.DirectoryLabel)
        Me.Controls.Add(Me.SqliteLabel)
        Me.Controls.Add(Me.BackupDirectoryLabel)
        Me.Controls.Add(Me.DataDirectoryLabel)
        Me.Controls.Add(Me.DataVersionLabel)
        Me.Controls.Add(Me.BackupLabel)
        Me.Controls.Add(Me.DataLabel)
        Me.Controls.Add(Me.AuthorLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.FrameworkLabel)
        Me.Controls.Add(Me.OsLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "F_About"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LicenseLabel As Label
    Friend WithEvents LicenseLink As LinkLabel
    Friend WithEvents DirectoryLabel As Label
    Friend WithEvents SqliteLabel As Label
    Friend WithEvents BackupDirectoryLabel As Label
    Friend WithEvents DataDirectoryLabel As Label
    Friend WithEvents DataVersionLabel As Label
    Friend WithEvents BackupLabel As Label
    Friend WithEvents DataLabel As Label
    Friend WithEvents AuthorLabel As Label
    Friend WithEvents VersionLabel As Label
    Friend WithEvents FrameworkLabel As Label
    Friend WithEvents OsLabel As Label
    Friend WithEvents AuthorLink As Label
    Friend WithEvents IpLabel As Label
    Friend WithEvents LicenseLogoLabel As Label
    Friend WithEvents VersionContentLabel As System.Windows.Forms.Label
    Friend WithEvents DirectoryContentLabel As System.Windows.Forms.Label
    Friend WithEvents DataVersionContentLabel As System.Windows.Forms.Label
    Friend WithEvents DataDirectoryContentLabel As System.Windows.Forms.Label
    Friend WithEvents BackupDirectoryContentLabel As System.Windows.Forms.Label
    Friend WithEvents OsContentLabel As System.Windows.Forms.Label
    Friend WithEvents FrameworkContentLabel As System.Windows.Forms.Label
    Friend WithEvents SqliteContentLabel As System.Windows.Forms.Label
End Class
