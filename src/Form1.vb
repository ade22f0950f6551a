''' <summary>
''' Backs up the vessel sound files of an Orbiter install before a separate installer replaces them.
''' Choosing the Orbiter folder lists the .wav files in Sound\Vessel, and the list can be previewed
''' by double-click and inspected by selection. OrbiterPathOK records whether that folder was found,
''' and the start button is enabled only when a backup folder is picked after a valid Orbiter
''' folder. Starting copies each listed file into OrbiterSoundBackup as .bak, writes
''' MoreSoundUninstall.bat into Sound, then launches MoreSoundInstall.exe and closes the form.
''' </summary>
Public Class Form1

    Dim wFiles
    ''' <summary>
    ''' Set only by SelectOrbiterPath_Click, and read by backup_folerSelect_Click to decide whether
    ''' the start button may be enabled.
    ''' </summary>
    Dim OrbiterPathOK = False


    Private Sub SelectOrbiterPath_Click(sender As System.Object, e As System.EventArgs) Handles SelectOrbiterPath.Click
        Dim IsSoundFolderOK As Boolean = False

        If OrbiterPathDial.ShowDialog <> Windows.Forms.DialogResult.Cancel Then

            OrbiterPath.Text = OrbiterPathDial.SelectedPath
            IsSoundFolderOK = FileIO.FileSystem.DirectoryExists(OrbiterPath.Text & "\Sound\Vessel")

            If IsSoundFolderOK = True Then
                WavList.Items.Clear()
                wFiles = FileIO.FileSystem.GetFiles(OrbiterPath.Text & "\Sound\Vessel\")

                Dim i As Integer = 0
                Do While i < wFiles.Count

                    Dim sArray() As String = Split(wFiles(i).ToString, IO.Path.DirectorySeparatorChar)
                    ' Appending "." guarantees index 1 exists: "engine.wav" gives "wav", while
                    ' "noext" gives "" and is skipped. The text after the first dot is compared
                    ' case-sensitively, so "ENGINE.WAV" and "a.b.wav" are not listed.
                    Dim ext As String = Split(sArray(sArray.Count - 1) & ".", ".")(1)

                    If ext = "wav" Then
                        WavList.Items.Add(wFiles(i).ToString)
                    End If

                    i = i + 1
                Loop

                ' This does not enable the start button itself, so a backup folder must be chosen
                ' after this succeeds.
                OrbiterPathOK = True

            Else
                OrbiterPathOK = False
                startBackup.Enabled = False
                MsgBox("Incorrect Orbiter path:" & vbCrLf & "Cannot find " & Chr(39) & "Sound" & Chr(39) & " folder in " & Chr(39) & OrbiterPath.Text & Chr(39) & ".", MsgBoxStyle.Critical, "Wrong path")
            End If


        End If
    End Sub

    Private Sub WavList_DoubleClick(sender As System.Object, e As System.EventArgs) Handles WavList.DoubleClick
        If WavList.SelectedItem Is Nothing Then
            Exit Sub
        End If
        ' Play returns at once and runs asynchronously, so any failure while the sound is playing
        ' is not caught here.
        Dim ms As New System.Media.SoundPlayer(WavList.SelectedItem.ToString)
        Try
            ms.Play()
        Catch ex As Exception
            ms.Stop()
        End Try
    End Sub

    Private Sub WavList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles WavList.SelectedIndexChanged
        If WavList.SelectedItem Is Nothing Then
            Exit Sub
        End If
        Dim sArray() As String = Split(WavList.SelectedItem.ToString, IO.Path.DirectorySeparatorChar)
        ' The size is bytes divided by 1000, so a 2500-byte file shows "2.5 ko".
        fInfo.Text = "File: " & sArray(sArray.Count - 1) & " | " & FileLen(WavList.SelectedItem.ToString) / 1000 & " ko"
    End Sub

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        fInfo.Text = ""
    End Sub

    Private Sub backup_folerSelect_Click(sender As System.Object, e As System.EventArgs) Handles backup_folerSelect.Click
        If BackupFolderDial.ShowDialog <> Windows.Forms.DialogResult.Cancel Then

            BackupFolder.Text = BackupFolderDial.SelectedPath

            If OrbiterPathOK = True Then
                startBackup.Enabled = True
            End If

        End If

    End Sub

    Private Sub startBackup_Click(sender As System.Object, e As System.EventArgs) Handles startBackup.Click

        Try
            ' If the folder already exists, MkDir throws, and that error is ignored so a second
            ' run can reuse it.
            MkDir(BackupFolder.Text & "\OrbiterSoundBackup")
        Catch ex As Exception
            'nothing
        End Try


        Dim i As Integer = 0

        Dim stm As System.IO.StreamWriter
        stm = IO.File.CreateText(OrbiterPath.Text & "\Sound\MoreSoundUninstall.bat")

        Do While i < WavList.Items.Count
            Dim sArray() As String = Split(WavList.Items(i).ToString, IO.Path.DirectorySeparatorChar)

            ' This is computed before each copy, so with 4 files the bar shows 0, 25, 50 and 75.
            CopyProgress.Value = (i / WavList.Items.Count) * 100
            Try
                ' The backup name keeps only the text before the first dot, so "engine.wav"
                ' becomes "engine.bak". If that name already exists, the copy fails and the error
                ' is ignored.
                FileIO.FileSystem.CopyFile(WavList.Items(i).ToString, BackupFolder.Text & "\OrbiterSoundBackup\" & Split(sArray(sArray.Count - 1), ".")(0) & ".bak")
            Catch ex As Exception
                'nothing
            End Try

            i = i + 1

            ' Each file gets a copy line from its .bak that targets the Vessel folder, followed by
            ' a screen clear and a progress message.
            stm.WriteLine("@copy " & Chr(34) & BackupFolder.Text & "\OrbiterSoundBackup\" & Split(sArray(sArray.Count - 1), ".")(0) & ".bak" & Chr(34) & " " & Chr(34) & OrbiterPath.Text & "\Sound\Vessel\*.wav" & Chr(34) & ">nul")
            stm.WriteLine("cls")
            stm.WriteLine("@echo Uninstalling ... (" & Chr(34) & OrbiterPath.Text & "\Sound\Vessel\" & Split(sArray(sArray.Count - 1), ".")(0) & ".wav" & Chr(34) & ").")
        Loop
        stm.WriteLine("cls")
        stm.WriteLine("@echo Uninstall complete. Files are correctly restored.")
        stm.WriteLine("@echo Removing Backup folder ...")
        ' This removes the whole backup folder once every copy line has run.
        stm.WriteLine("@RD /S /Q " & Chr(34) & BackupFolder.Text & "\OrbiterSoundBackup" & Chr(34))
        stm.WriteLine("@echo Backup folder removed.")
        stm.WriteLine("@echo Uninstall finished. You can delete this script file now, because it's useless.")
        stm.WriteLine("@echo Type any key to exit ...")
        stm.WriteLine("@pause>nul")

        stm.Close()

        MsgBox("Backup complete." & vbCrLf & "To uninstall, just start the " & Chr(39) & "MoreSoundUninstall.bat" & Chr(39) & " batch script, located in the " & Chr(39) & "Sound" & Chr(39) & " directory. It will opens a console (don't scream ;p )." & vbCrLf & "OK will close this program and start install.", MsgBoxStyle.Information, "Task finished.")
        ' The relative name is resolved against the process's current working directory.
        System.Diagnostics.Process.Start("MoreSoundInstall.exe")

        Me.Close()

    End Sub
End Class
