<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SelectOrbiterPath = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.WavList = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.backup_folerSelect = New System.Windows.Forms.Button()
        Me.startBackup = New System.Windows.Forms.Button()
        Me.OrbiterPathDial = New System.Windows.Forms.FolderBrowserDialog()
        Me.BackupFolderDial = New System.Windows.Forms.FolderBrowserDialog()
        Me.fInfo = New System.Windows.Forms.Label()
        Me.OrbiterPath = New System.Windows.Forms.Label()
        Me.BackupFolder = New System.Windows.Forms.Label()
        Me.CopyProgress = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(512, 39)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Before installing More Realistic sounds into Orbiter, you must have to backup yo" & _
    "ur files, for an uninstallation." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Selec" & _
    "t your Orbiter Path:"
        '
        'SelectOrbiterPath
        '
        Me.SelectOrbiterPath.Location = New System.Drawing.Point(494, 49)
        Me.SelectOrbiterPath.Name = "SelectOrbiterPath"
        Me.SelectOrbiterPath.Size = New System.Drawing.Size(75, 23)
        Me.SelectOrbiterPath.TabIndex = 2
        Me.SelectOrbiterPath.Text = "..."
        Me.SelectOrbiterPath.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Wav contents:"
        '
        'WavList
        '
        Me.WavList.FormattingEnabled = True
        Me.WavList.Location = New System.Drawing.Point(9, 95)
        Me.WavList.Name = "WavList"
        Me.WavList.Size = New System.Drawing.Size(560, 264)
        Me.WavList.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 366)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(444, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Now select the Backup directory (The tool will create a ""OrbiterSound_backup"" in t" & _
    "his folder)"
        '
        'backup_folerSelect
        '
        Me.backup_folerSelect.Location = New System.Drawing.Point(494, 381)
        Me.backup_folerSelect.Name = "backup_folerSelect"
        Me.backup_folerSelect.Size = New System.Drawing.Size(75, 23)
        Me.backup_folerSelect.TabIndex = 7
        Me.backup_folerSelect.Text = "..."
        Me.backup_folerSelect.UseVisualStyleBackColor = True
        '
        'startBackup
        '
        Me.startBackup.Enabled = False
        Me.startBackup.Location = New System.Drawing.Point(15, 410)
        Me.startBackup.Name = "startBackup"
        Me.startBackup.Size = New System.Drawing.Size(554, 23)
        Me.startBackup.TabIndex = 8
        Me.startBackup.Text = "Backup !"
        Me.startBackup.UseVisualStyleBackColor = True
        '
        'OrbiterPathDial
        '
        Me.OrbiterPathDial.Description = "Give the Orbiter root directory."
        Me.OrbiterPathDial.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.OrbiterPathDial.ShowNewFolderButton = False
        '
        'BackupFolderDial
        '
        Me.BackupFolderDial.Description = "Select the Backup Folder. Tool will create a ""OrbiterSoundBackup"" folder wth ""*" & _
    ".bak"" files in. Do not delete if you want to uninstall the Sounds."
        Me.BackupFolderDial.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'fInfo
        '
        Me.fInfo.AutoSize = True
        Me.fInfo.Location = New System.Drawing.Point(258, 78)
        Me.fInfo.Name = "fInfo"
        Me.fInfo.Size = New System.Drawing.Size(180, 13)
        Me.fInfo.TabIndex = 9
        Me.fInfo.Text = "Selected: N/A.wav | Size: 1#.INF ko"
        '
        'OrbiterPath
        '
        Me.OrbiterPath.AutoSize = True
        Me.OrbiterPath.Location = New System.Drawing.Point(6, 54)
        Me.OrbiterPath.Name = "OrbiterPath"
        Me.OrbiterPath.Size = New System.Drawing.Size(74, 13)
        Me.OrbiterPath.TabIndex = 10
        Me.OrbiterPath.Text = "Orbiter path ..."
        '
        'BackupFolder
        '
        Me.BackupFolder.AutoSize = True
        Me.BackupFolder.Location = New System.Drawing.Point(12, 386)
        Me.BackupFolder.Name = "BackupFolder"
        Me.BackupFolder.Size = New System.Drawing.Size(85, 13)
        Me.BackupFolder.TabIndex = 11
        Me.BackupFolder.Text = "Backup folder ..."
        '
        'CopyProgress
        '
        Me.CopyProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CopyProgress.Location = New System.Drawing.Point(0, 436)
        Me.CopyProgress.Name = "CopyProgress"
        Me.CopyProgress.Size = New System.Drawing.Size(581, 17)
        Me.CopyProgress.TabIndex = 12
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(581, 453)
        Me.Controls.Add(Me.CopyProgress)
        Me.Controls.Add(Me.BackupFolder)
        Me.Controls.Add(Me.OrbiterPath)
        Me.Controls.Add(Me.fInfo)
        Me.Controls.Add(Me.startBackup)
        Me.Controls.Add(Me.backup_folerSelect)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.WavList)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.SelectOrbiterPath)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.ShowIcon = False
        Me.Text = "Backup Orbiter Sound"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SelectOrbiterPath As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents WavList As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents backup_folerSelect As System.Windows.Forms.Button
    Friend WithEvents startBackup As System.Windows.Forms.Button
    Friend WithEvents OrbiterPathDial As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents BackupFolderDial As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents fInfo As System.Windows.Forms.Label
    Friend WithEvents OrbiterPath As System.Windows.Forms.Label
    Friend WithEvents BackupFolder As System.Windows.Forms.Label
    Friend WithEvents CopyProgress As System.Windows.Forms.ProgressBar

End Class
