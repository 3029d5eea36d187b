''' <summary>
''' Checks that Help in the main window opens the installed help page in peghelp.exe. The test
''' copies the page into the device help folder and puts a shell wrapper first on PATH; the wrapper
''' runs the real viewer and keeps its output. The test then clicks Help, polls for that output and
''' checks that it shows the page as text.
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub HelpShowsTheInstalledHelpPageInTheViewer()
        UseNewDataFolder()
        Dim helpDirectory As String = "/Program Files/PocketChef/Help"
        Directory.CreateDirectory(helpDirectory)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Help", "PocketChefHelp.htm"), helpDirectory & "/PocketChefHelp.htm", True)

        ' The viewer found on PATH is run through a wrapper that keeps what it shows.
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        ' PATH is split on colons, and the first folder holding peghelp.exe wins; First throws if
        ' no folder has one.
        Dim viewer As String = searchPath.Split(":"c).Select(Function(folder) folder & "/peghelp.exe").First(Function(candidate) File.Exists(candidate))
        Dim wrapperDirectory As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim shown As String = wrapperDirectory & "/shown.txt"
        ' Output goes to a .part file that is renamed only when the viewer succeeds, so the poll
        ' below never reads a half-written file.
        File.WriteAllText(wrapperDirectory & "/peghelp.exe", "#!/bin/sh" & vbLf & "'" & viewer & "' ""$@"" > '" & shown & ".part' && mv '" & shown & ".part' '" & shown & "'" & vbLf)
        Process.Start("chmod", "+x " & wrapperDirectory & "/peghelp.exe").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", wrapperDirectory & ":" & searchPath)
        Dim main As frmMain = ShowMain()
        Try
            main.mnuHelp.PerformClick()
            Dim waited As Stopwatch = Stopwatch.StartNew()
            ' The viewer runs as a separate process, so the test polls every 100 ms for up to 10
            ' seconds; on a timeout, ReadAllText below throws.
            Do Until File.Exists(shown) OrElse waited.Elapsed.TotalSeconds > 10
                Threading.Thread.Sleep(100)
            Loop
        Finally
            ' Finally restores PATH and closes the window even if the click or the wait fails.
            Environment.SetEnvironmentVariable("PATH", searchPath)
            main.Close()
        End Try

        Dim text As String = File.ReadAllText(shown)
        Assert.Contains("PocketChef Help", text)
        Assert.Contains("The recipe list shows the recipes of a cookbook.", text)
        ' No "<" in the output means the viewer rendered the page rather than echoing its HTML.
        Assert.DoesNotContain("<", text)
    End Sub

End Class
