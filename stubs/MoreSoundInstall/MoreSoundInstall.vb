' Stand-in for MoreSoundInstall.exe, the installer of the more realistic sounds, which is another
' program and is not rebuilt here. It only says that it was started, and in which folder.
Module MoreSoundInstall

    Sub Main()
        Console.WriteLine("MoreSoundInstall stand-in started in " & CurDir())
    End Sub

End Module
