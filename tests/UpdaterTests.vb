''' <summary>
''' The updater, started as its caller starts it (process id, contents, USB mode) from a copy in a
''' temporary folder, so that its files and its "Arbeitsordner" sit there.
''' </summary>
<TestFixture>
Public Class UpdaterTests

    ''' <summary>
    ''' Root of the per-test copy; CopyUpdater sets it fresh for each test and RemoveCopy deletes it
    ''' with everything under it.
    ''' </summary>
    Private _dir As String

    <SetUp>
    Public Sub CopyUpdater()
        ' A new GUID per test puts each run in its own folder, so files left by one test cannot
        ' affect another.
        _dir = Path.Combine(Path.GetTempPath(), "UpdaterTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(_dir, "Arbeitsordner", "MS6_Updater_13"))
        Dim exe As String = GetType(MS6_Updater.FormMain).Assembly.Location
        File.Copy(exe, Path.Combine(_dir, Path.GetFileName(exe)))
        ' The runtime libraries are copied next to the executable so that the copy mono starts in
        ' RunUpdater can load them from its own folder.
        For Each dll As String In Directory.GetFiles(Path.GetDirectoryName(exe), "System.*.dll")
            File.Copy(dll, Path.Combine(_dir, Path.GetFileName(dll)))
        Next
        ' The main program it starts afterwards, under the name the build gives it: a script that leaves a mark.
        Dim main As String = Path.Combine(_dir, Path.GetFileName(GetType(ErrorHandling2.ErrorReporter).Assembly.Location))
        ' The script creates "started" in its own folder, and the first test checks for that file
        ' to show the main program was launched.
        File.WriteAllText(main, "#!/bin/sh" & vbLf & "touch ""$(dirname ""$0"")/started""" & vbLf)
        Process.Start("chmod", "+x """ & main & """").WaitForExit()
    End Sub

    <TearDown>
    Public Sub RemoveCopy()
        Directory.Delete(_dir, True)
    End Sub

    Private Sub RunUpdater(ByVal contents As String)
        ' The id of a process that has ended, as when the main program closed before the update.
        Dim ended As Process = Process.Start("true")
        ended.WaitForExit()
        ' The arguments are, in order, that process id, the quoted contents string, and True for
        ' USB mode.
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(_dir, "MS6_Updater.exe") & """ " & ended.Id & " """ & contents & """ True")
        info.UseShellExecute = False
        Using updater As Process = Process.Start(info)
            ' After sixty seconds the assertion fails, so a hanging updater fails the test instead
            ' of blocking it.
            Assert.That(updater.WaitForExit(60000), Iz.True, "updater did not exit")
        End Using
    End Sub

    Private Function Text(ByVal name As String) As String
        Return File.ReadAllText(Path.Combine(_dir, name))
    End Function

    <Test>
    Public Sub ApplyUpdateReplacesOldFileListsItAndStartsMainProgram()
        File.WriteAllText(Path.Combine(_dir, "data.txt"), "old")
        File.WriteAllText(Path.Combine(_dir, "data_new.txt"), "new")

        ' Each entry is the old file, a flag, an empty third field and the downloaded file,
        ' separated by semicolons.
        RunUpdater("data.txt;;;data_new.txt")

        Assert.That(Text("data.txt"), Iz.EqualTo("new"))
        ' The name for the set-aside file joins the old name's stem, an underscore, the download's
        ' full name and ".ToDelete": data + _ + data_new.txt + .ToDelete.
        Assert.That(Text("data_data_new.txt.ToDelete"), Iz.EqualTo("old"))
        Assert.That(File.Exists(Path.Combine(_dir, "data_new.txt")), Iz.False)
        Assert.That(Text(Path.Combine("Arbeitsordner", "MS6_Updater_13", "UpdateList.txt")), Does.Contain("data.txt ; data_data_new.txt.ToDelete"))
        Assert.That(File.Exists(Path.Combine(_dir, "started")), Iz.True)
    End Sub

    <Test>
    Public Sub DownloadedHtmlErrorPageIsDeletedNotInstalled()
        File.WriteAllText(Path.Combine(_dir, "page.txt"), "old")
        ' A download that starts with an HTML doctype stands for a server error page rather than
        ' real data.
        File.WriteAllText(Path.Combine(_dir, "page_dl.txt"), "<!DOCTYPE html><html><body>404</body></html>")

        RunUpdater("page.txt;;;page_dl.txt")

        Assert.That(Text("page.txt"), Iz.EqualTo("old"))
        Assert.That(File.Exists(Path.Combine(_dir, "page_dl.txt")), Iz.False)
    End Sub

    <Test>
    Public Sub DeleteEntryMovesOldFileAsideAndKeepsDownload()
        File.WriteAllText(Path.Combine(_dir, "old.txt"), "old")
        File.WriteAllText(Path.Combine(_dir, "old_dl.txt"), "x")

        ' "delete" in the flag field makes this entry a removal of the old file instead of a
        ' replacement.
        RunUpdater("old.txt;delete;;old_dl.txt")

        Assert.That(File.Exists(Path.Combine(_dir, "old.txt")), Iz.False)
        Assert.That(Text("old_old_dl.txt.ToDelete"), Iz.EqualTo("old"))
        ' A removed file is not written to the update list.
        Assert.That(Text(Path.Combine("Arbeitsordner", "MS6_Updater_13", "UpdateList.txt")), Does.Not.Contain("old.txt"))
    End Sub

End Class
