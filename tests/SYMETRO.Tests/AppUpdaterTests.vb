Imports System.Diagnostics

Public Class AppUpdaterTests

    ''' <summary>Puts AppUpdater.exe into dir, the program's folder, and returns its path there.</summary>
    Private Shared Function CopyUpdater(dir As String) As String
        Dim exe = Path.Combine(dir, "AppUpdater.exe")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppUpdater.exe"), exe, True)
        Return exe
    End Function

    Private Shared Function RunUpdater(dir As String) As String
        CopyUpdater(dir)
        Dim psi As New ProcessStartInfo("mono", "AppUpdater.exe") With {
            .WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    <Fact>
    Public Sub CopiesTheUnpackedUpdateOverTheProgramFolder()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        ' The updater builds its paths with backslashes: on Linux that is one folder named "Update\Unzip".
        Dim unzip = Directory.CreateDirectory(Path.Combine(dir, "Update\Unzip")).FullName
        File.WriteAllText(Path.Combine(unzip, "SYMETRO.dat"), "new")
        File.WriteAllText(Path.Combine(dir, "SYMETRO.dat"), "old")
        Assert.Contains("Copying SYMETRO.dat", RunUpdater(dir))
        Assert.Equal("new", File.ReadAllText(Path.Combine(dir, "SYMETRO.dat")))
    End Sub

    ''' <summary>A target that the running program still holds is passed over; the files after it are copied all the same.</summary>
    <Fact>
    Public Sub GoesOnPastALockedFile()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim unzip = Directory.CreateDirectory(Path.Combine(dir, "Update\Unzip")).FullName
        For Each name In {"SYMETRO.dat", "SYMETRO.cfg"}
            File.WriteAllText(Path.Combine(unzip, name), "new")
            File.WriteAllText(Path.Combine(dir, name), "old")
        Next
        Dim order = Directory.GetFiles(unzip).Select(AddressOf Path.GetFileName).ToArray()
        ' File sharing is enforced within one process under Mono, so the updater runs here, in a domain based in dir.
        Dim cwd = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Using held As New FileStream(Path.Combine(dir, order(0)), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Dim domain = AppDomain.CreateDomain("updater", Nothing, New AppDomainSetup With {.ApplicationBase = dir & Path.DirectorySeparatorChar})
            domain.ExecuteAssembly(CopyUpdater(dir))
            AppDomain.Unload(domain)
        End Using
        Environment.CurrentDirectory = cwd
        Assert.Equal("new", File.ReadAllText(Path.Combine(dir, order(1))))
    End Sub

    <Fact>
    Public Sub SaysPathNotFoundWithoutAnUpdate()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Assert.Contains("Update\Unzip path not found.", RunUpdater(dir))
    End Sub

End Class
