' Drives the Updater form as the program does, against the stand-in update server.
Public Class UpdaterTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random folder under the temp path, so files written by one
    ''' test are not seen by another.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' The served files are found by climbing four levels up from the test output directory. The
    ''' version test temporarily changes a file here, and the update test compares against a file
    ''' here.
    ''' </summary>
    Private ReadOnly served As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..\..\..\..\stubs\update-server\www")

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' Open writes config.ini by a relative path, and the update test checks X-StreamLoader.exe
        ' the same way, so the working directory must be the test folder.
        Environment.CurrentDirectory = folder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The working directory is moved out of the folder before the folder and its contents are
        ' deleted.
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(folder, True)
    End Sub

    Private Function Open(ByVal localVersion As String) As Updater
        ' The file is written before the form is constructed, so the form reads the version given
        ' here.
        File.WriteAllText("config.ini", "[version]" & vbCrLf & "version=" & localVersion & vbCrLf)
        Dim form As New Updater()
        ' The version test asserts right after Open returns, so it relies on the version check
        ' having finished by the time Show returns.
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' WaitFor pumps the message loop so the form's handlers can run on this thread. After 30
    ''' seconds it returns without failing, and the caller's assertions then decide the result.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(30)
        While Not done() AndAlso Now < limit
            Application.DoEvents()
        End While
    End Sub

    Private Function RunUpdate() As Updater
        Dim form As Updater = Open("1.0.0")
        CType(form.Controls("btnStartUpdate"), Button).PerformClick()
        ' The update counts as finished once either the start button or the error label becomes
        ' visible.
        WaitFor(Function() form.Controls("btnStartProgram").Visible OrElse form.Controls("lblError").Visible)
        Return form
    End Function

    <Fact>
    Public Sub VersionCheckComparesLocalAndServedVersion()
        Dim form As Updater = Open("1.0.0")
        Assert.Equal("Your Version: 1.0.0", form.Controls("lblYourVersion").Text)
        Assert.Equal("Current Version: 1.1.0", form.Controls("lblVersion").Text)
        Assert.True(form.Controls("lblLink").Visible)
        Assert.True(form.Controls("btnStartUpdate").Enabled)
        form.Close()

        form = Open("1.1.0")
        Assert.False(form.Controls("btnStartUpdate").Enabled)
        Assert.False(form.Controls("lblLink").Visible)
        form.Close()

        Dim versionFile As String = Path.Combine(served, "update\current_version.txt")
        ' With the version file moved away, the server has nothing to return, which triggers the
        ' connection error.
        File.Move(versionFile, versionFile & ".aside")
        Try
            form = Open("1.0.0")
            Assert.True(form.Controls("lblError").Visible)
            Assert.Equal("Could not connect to Server..", form.Controls("lblError").Text)
            Assert.False(form.Controls("btnStartUpdate").Enabled)
            form.Close()

            ' A plain string comparison would rank "1.10.0" below "1.9.0", so this case checks
            ' that the versions are compared by their numeric parts.
            File.WriteAllText(versionFile, "1.10.0")
            form = Open("1.9.0")
            Assert.True(form.Controls("lblLink").Visible)
            Assert.True(form.Controls("btnStartUpdate").Enabled)
            form.Close()
        Finally
            File.Delete(versionFile)
            File.Move(versionFile & ".aside", versionFile)
        End Try
    End Sub

    <Fact>
    Public Sub UpdateEndsRunningLoaderAndReplacesIt()
        ' The stale content lets the byte comparison below prove that the file was replaced.
        File.WriteAllText("X-StreamLoader.exe", "stale")
        ' A copy of sleep run with 60 is a process named X-StreamLoader that stays alive for a
        ' minute, unless the update ends it within the five-second wait.
        File.Copy("/bin/sleep", "X-StreamLoader")
        Dim running As Process = Process.Start(Path.Combine(folder, "X-StreamLoader"), "60")

        Dim form As Updater = RunUpdate()
        Assert.True(running.WaitForExit(5000))
        Assert.Equal("100%", form.Controls("Label1").Text)
        Assert.True(form.Controls("lblUpdateDone").Visible)
        Assert.True(form.Controls("btnStartProgram").Visible)
        Assert.Equal(File.ReadAllBytes(Path.Combine(served, "download\X-StreamLoader.exe")), File.ReadAllBytes("X-StreamLoader.exe"))
        form.Close()
    End Sub

    <Fact>
    Public Sub StartProgramStartsLoaderAndCloses()
        Dim form As Updater = RunUpdate()
        CType(form.Controls("btnStartProgram"), Button).PerformClick()

        Dim started As String = Nothing
        WaitFor(Function()
                    ' The /proc entries are scanned for a process whose command line holds the
                    ' loader's path under the test folder.
                    started = Directory.GetDirectories("/proc").FirstOrDefault(Function(p) File.Exists(p & "/cmdline") AndAlso File.ReadAllText(p & "/cmdline").Contains(folder & "\X-StreamLoader.exe"))
                    Return started IsNot Nothing
                End Function)
        Assert.NotNull(started)
        ' The /proc directory name is the process id, and killing it keeps the started loader from
        ' outliving the test.
        Process.GetProcessById(CInt(Path.GetFileName(started))).Kill()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub IniValuesAreWrittenAndReadBack()
        Dim form As New Updater()
        Dim file As String = Path.Combine(folder, "test.ini")
        Assert.True(form.INI_WriteValueToFile("section", "first", "one", file))
        Assert.Equal("one", form.INI_ReadValueFromFile("section", "first", "", file))
        ' The value read back after the second write checks that adding a key keeps the earlier
        ' one.
        Assert.True(form.INI_WriteValueToFile("section", "second", "two", file))
        Assert.Equal("one", form.INI_ReadValueFromFile("section", "first", "", file))
        Assert.Equal("two", form.INI_ReadValueFromFile("section", "second", "", file))
        ' A missing key yields the default that was passed in.
        Assert.Equal("none", form.INI_ReadValueFromFile("section", "third", "none", file))
    End Sub
End Class
