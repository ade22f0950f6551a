Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports MoreSoundBackUp
Imports Xunit

' Goes through Form1 as a user does: its own buttons and list, each dialog answered with its OK button.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own random temporary folder that does not exist yet; xUnit builds a new
    ''' instance for each test and calls Dispose afterwards, which deletes the folder with
    ''' everything in it.
    ''' </summary>
    ReadOnly Root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Titles of the dialogs that Click answered, in order, so a test can check which messages
    ''' appeared.
    ''' </summary>
    ReadOnly Answered As New List(Of String)

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
    End Sub

    Function Member(form As Form1, name As String) As Object
        ' Reads a non-public instance property of Form1 by its exact name, which is how the tests
        ' reach the form's controls and dialogs.
        Return GetType(Form1).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    ' An Orbiter folder whose Sound\Vessel holds these files, each holding its own name.
    Function Orbiter(ParamArray files() As String) As String
        Dim vessel = Path.Combine(Root, "Orbiter", "Sound", "Vessel")
        Directory.CreateDirectory(vessel)
        For Each f In files
            File.WriteAllText(Path.Combine(vessel, f), f)
        Next
        ' Returns the Orbiter folder rather than Sound\Vessel, because that is the folder the form
        ' is given.
        Return Path.Combine(Root, "Orbiter")
    End Function

    Function Shown() As Form1
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    ' Clicks the button; every dialog or message that it opens is answered with OK and its title kept.
    Sub Click(form As Form1, button As String)
        ' The timer's Tick still runs while the modal dialog blocks PerformClick, so it answers
        ' each open dialog every 200 ms.
        Dim answer As New Timer() With {.Interval = 200}
        AddHandler answer.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                        ' The form under test is skipped, and only forms with an
                                        ' AcceptButton are answered.
                                        If f IsNot form AndAlso f.AcceptButton IsNot Nothing Then
                                            Answered.Add(f.Text)
                                            f.AcceptButton.PerformClick()
                                        End If
                                    Next
                                End Sub
        answer.Start()
        CType(Member(form, button), Button).PerformClick()
        ' Runs only after the button's handler has returned, so no dialog opened later is
        ' answered.
        answer.Dispose()
    End Sub

    Sub Choose(form As Form1, dial As String, button As String, folder As String)
        ' SelectedPath is set before the click, so OK in the dialog returns this folder as the
        ' choice.
        CType(Member(form, dial), FolderBrowserDialog).SelectedPath = folder
        Click(form, button)
    End Sub

    <Fact>
    Public Sub StartOpensForm1WithEmptyFileInfo()
        ' Builds the application object and calls OnCreateMainForm to get the form it would start
        ' with, without running a message loop.
        Dim app = GetType(Form1).Assembly.GetType("MoreSoundBackUp.My.MyApplication")
        Dim instance = Activator.CreateInstance(app)
        app.GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(instance, Nothing)
        Dim form As Form1 = app.GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(instance)
        form.Show()
        Assert.Equal("Backup Orbiter Sound", form.Text)
        Assert.Equal("", CType(Member(form, "fInfo"), Label).Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub ChoosingOrbiterListsOnlyItsWavFiles()
        ' Only lower-case .wav names are expected below, so Loud.WAV and the files without that
        ' extension must be left out; the list holds full paths in any order, hence the sort.
        Dim folder = Orbiter("engine.wav", "Loud.WAV", "notes.txt", "README", "wind.wav")
        Dim form = Shown()
        Choose(form, "OrbiterPathDial", "SelectOrbiterPath", folder)
        Dim vessel = Path.Combine(folder, "Sound", "Vessel")
        Assert.Equal({Path.Combine(vessel, "engine.wav"), Path.Combine(vessel, "wind.wav")},
                     CType(Member(form, "WavList"), ListBox).Items.Cast(Of String).OrderBy(Function(s) s).ToArray())
        form.Close()
    End Sub

    <Fact>
    Public Sub OrbiterFolderWithoutSoundVesselGivesWrongPath()
        ' Root exists but holds no Sound\Vessel folder.
        Directory.CreateDirectory(Root)
        Dim form = Shown()
        Choose(form, "OrbiterPathDial", "SelectOrbiterPath", Root)
        Assert.Contains("Wrong path", Answered)
        Assert.Empty(CType(Member(form, "WavList"), ListBox).Items)
        form.Close()
    End Sub

    <Fact>
    Public Sub SelectingASoundShowsItsNameAndSize()
        Dim form = Shown()
        Choose(form, "OrbiterPathDial", "SelectOrbiterPath", Orbiter("engine.wav"))
        CType(Member(form, "WavList"), ListBox).SelectedIndex = 0
        ' The file holds its 10-character name, so 10 bytes are shown as 0.01 ko; concatenating
        ' 0.01 formats it with the current culture, matching the form's decimal separator.
        Assert.Equal("File: engine.wav | " & 0.01 & " ko", CType(Member(form, "fInfo"), Label).Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub DoubleClickingASoundPlaysIt()
        Dim folder = Orbiter()
        ' Three seconds of 8 kHz 16-bit mono samples, enough to fill the file plugin's buffer.
        Dim samples(47999) As Byte
        For i = 0 To samples.Length - 1
            ' Bytes run 0 to 250 and repeat, giving a sequence that can be recognised in the
            ' played output.
            samples(i) = CByte(i Mod 251)
        Next
        Using w As New BinaryWriter(File.Create(Path.Combine(folder, "Sound", "Vessel", "engine.wav")))
            ' RIFF size is 36 header bytes after it plus the data; the fmt chunk is 16 bytes long.
            w.Write("RIFF".ToCharArray()) : w.Write(36 + samples.Length) : w.Write("WAVEfmt ".ToCharArray()) : w.Write(16)
            ' PCM format 1, one channel, 8000 Hz, byte rate 8000 × 2 = 16000, block align 2, 16
            ' bits per sample.
            w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(16000) : w.Write(CShort(2)) : w.Write(CShort(16))
            w.Write("data".ToCharArray()) : w.Write(samples.Length) : w.Write(samples)
        End Using
        ' ALSA's default device writes what it plays into a file.
        Dim played = Path.Combine(Root, "played.raw")
        ' The default device becomes a file plugin that writes the raw samples to played.raw and
        ' discards the sound itself through a null device.
        File.WriteAllText(Path.Combine(Root, "asound.conf"), "pcm.!default { type file; slave.pcm { type null }; file """ & played & """; format raw }")
        Environment.SetEnvironmentVariable("ALSA_CONFIG_PATH", Path.Combine(Root, "asound.conf"))

        Dim form = Shown()
        Choose(form, "OrbiterPathDial", "SelectOrbiterPath", folder)
        Dim list = CType(Member(form, "WavList"), ListBox)
        list.SelectedIndex = 0
        ' Raises DoubleClick through the protected OnDoubleClick, since a ListBox has no public
        ' way to do so.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {EventArgs.Empty})

        ' The first 1000 samples as hex text; finding them in the output shows the file was played
        ' unchanged.
        Dim start = BitConverter.ToString(samples, 0, 1000)
        Dim deadline = Now.AddSeconds(10)
        ' Playback is asynchronous, so the file is polled every 200 ms for up to ten seconds.
        Do Until (File.Exists(played) AndAlso BitConverter.ToString(File.ReadAllBytes(played)).Contains(start)) OrElse Now > deadline
            Threading.Thread.Sleep(200)
        Loop
        Assert.Contains(start, BitConverter.ToString(File.ReadAllBytes(played)))
        form.Close()
    End Sub

    <Fact>
    Public Sub ChoosingBackupFolderAfterOrbiterEnablesBackup()
        Dim form = Shown()
        Choose(form, "OrbiterPathDial", "SelectOrbiterPath", Orbiter("engine.wav"))
        Choose(form, "BackupFolderDial", "backup_folerSelect", Root)
        ' The label shows the chosen backup path as given.
        Assert.Equal(Root, CType(Member(form, "BackupFolder"), Label).Text)
        Assert.True(CType(Member(form, "startBackup"), Button).Enabled)
        form.Close()
    End Sub

    <Fact>
    Public Sub ChoosingBackupFolderBeforeOrbiterLeavesBackupDisabled()
        Dim folder = Orbiter("engine.wav")
        Dim form = Shown()
        Choose(form, "BackupFolderDial", "backup_folerSelect", Root)
        Choose(form, "OrbiterPathDial", "SelectOrbiterPath", folder)
        ' The backup folder was chosen first, so backup stays disabled even after a valid Orbiter
        ' folder.
        Assert.False(CType(Member(form, "startBackup"), Button).Enabled)
        form.Close()
    End Sub

    <Fact>
    Public Sub BackupCopiesEachSoundWritesTheUninstallScriptAndStartsTheInstaller()
        Dim folder = Orbiter("engine.wav", "wind.wav")
        Dim backup = Path.Combine(Root, "Backup")
        Directory.CreateDirectory(backup)
        Dim form = Shown()
        Choose(form, "OrbiterPathDial", "SelectOrbiterPath", folder)
        Choose(form, "BackupFolderDial", "backup_folerSelect", backup)
        ' The test's own folder holds the installer's stand-in, MoreSoundInstall.exe.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Click(form, "startBackup")

        ' The uninstall script is written into the Sound folder, beside Vessel.
        Dim script = File.ReadAllText(Path.Combine(folder, "Sound", "MoreSoundUninstall.bat"))
        For Each name In {"engine", "wind"}
            Assert.Equal(File.ReadAllBytes(Path.Combine(folder, "Sound", "Vessel", name & ".wav")),
                         File.ReadAllBytes(Path.Combine(backup, "OrbiterSoundBackup", name & ".bak")))
            ' Each sound gets an @copy line from its .bak file in OrbiterSoundBackup, with the
            ' path joined by backslashes.
            Assert.Contains("@copy """ & backup & "\OrbiterSoundBackup\" & name & ".bak""", script)
        Next
        Assert.Contains("Task finished.", Answered)
        ' After the final message the form has closed and disposed itself.
        Assert.True(form.IsDisposed)
    End Sub
End Class
