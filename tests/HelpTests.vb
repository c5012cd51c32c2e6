Imports System.Globalization
Imports System.Threading

''' <summary>Help opens the help page of the UI's language through Explorer.exe.</summary>
Public Class HelpTests
    <Fact>
    Sub HelpOpensThePageOfTheUILanguage()
        ' An Explorer.exe first on PATH that writes down what it was given.
        Dim dir = Path.Combine(Path.GetTempPath(), "explorer-" & Guid.NewGuid().ToString("N"))
        ' The script named Explorer.exe writes all its arguments into "given". The "#!/bin/sh"
        ' line and chmod need a Unix-like host.
        Directory.CreateDirectory(dir)
        Dim given = Path.Combine(dir, "given")
        File.WriteAllText(Path.Combine(dir, "Explorer.exe"), "#!/bin/sh" & vbLf & "printf '%s' ""$*"" > """ & given & """" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(dir, "Explorer.exe")).WaitForExit()
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        Dim oldCulture = Thread.CurrentThread.CurrentUICulture
        ' Putting the folder first, joined with ':', makes this script the Explorer.exe found on
        ' PATH.
        Environment.SetEnvironmentVariable("PATH", dir & ":" & oldPath)
        Try
            Assert.Contains("<title>FDTD1 Help</title>", HelpPage(given))
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("ja-JP")
            Assert.Contains("<title>FDTD1 ヘルプ</title>", HelpPage(given))
        Finally
            ' PATH and the UI culture belong to the whole process, so both are restored even when
            ' an assertion fails.
            Thread.CurrentThread.CurrentUICulture = oldCulture
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub

    ''' <summary>Presses Help and reads the file that Explorer.exe was given.</summary>
    Private Shared Function HelpPage(given As String) As String
        ' Removes any earlier record, so the wait below sees only this press.
        File.Delete(given)
        Using f = Open()
            f.Button4.PerformClick()
        End Using
        Dim limit = DateTime.Now.AddSeconds(10)
        ' Help starts a separate process, so poll every 50 ms, for up to 10 seconds, until the
        ' script has written a non-empty file.
        Do Until File.Exists(given) AndAlso New FileInfo(given).Length > 0 OrElse DateTime.Now > limit
            Thread.Sleep(50)
        Loop
        ' Quotes are trimmed and backslashes become slashes, so the Windows-style path can be
        ' opened here. The page must lie next to the program's assembly.
        Dim help = File.ReadAllText(given).Trim(""""c).Replace("\", "/")
        Assert.Equal(Path.GetDirectoryName(GetType(FDTD1.Form1).Assembly.Location), Path.GetDirectoryName(help))
        Return File.ReadAllText(help)
    End Function
End Class
