''' <summary>
''' The Launch window's jobs, run as the README's start command runs them: from an install folder
''' (the build output with stubs/ copied in) as the current folder, with that folder on PATH.
''' </summary>
Public Class LaunchTests
    Implements IDisposable

    ''' <summary>
    ''' InstallDir is the test output folder with any trailing separator trimmed, so the first
    ''' Path.GetDirectoryName call in the static constructor goes up to the parent folder, and the
    ''' cp target has no doubled slash.
    ''' </summary>
    Private Shared ReadOnly InstallDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
    ''' <summary>
    ''' BoardData is the shared folder where the tests expect Accept to put the board's files. Tests
    ''' that check it delete it first, so each one starts empty or from a state it set up itself.
    ''' </summary>
    Private Shared ReadOnly BoardData As String = Path.Combine(FileIO.SpecialDirectories.AllUsersApplicationData, "925")
    Private Form As Launch

    ''' <summary>
    ''' Runs once, before any test. It climbs from InstallDir until a folder holds stubs/, copies
    ''' the contents of stubs into InstallDir, and puts InstallDir first on PATH so that commands
    ''' the window starts resolve to those stubs.
    ''' </summary>
    Shared Sub New()
        Dim dir As String = InstallDir
        Do Until Directory.Exists(Path.Combine(dir, "stubs"))
            dir = Path.GetDirectoryName(dir)
        Loop
        ' The trailing "/." makes cp copy the contents of stubs rather than the folder itself.
        ' WaitForExit stops any test from starting before the copy has finished.
        Process.Start("cp", "-r """ & Path.Combine(dir, "stubs") & "/."" """ & InstallDir & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", InstallDir & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>
    ''' Changing the current folder before constructing Launch makes relative paths resolve against
    ''' the install folder, as they do under the start command.
    ''' </summary>
    Private Sub Open()
        ChDir(InstallDir)
        Form = New Launch()
        Form.Show()
    End Sub

    ''' <summary>
    ''' xUnit disposes the class after each test. Disposing closes that test's window, and the
    ''' current folder is reset in case the test moved it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
        ChDir(InstallDir)
    End Sub

    ''' <summary>
    ''' Searches only the top-level Form.Controls by Name, so a control nested inside a container
    ''' would come back as Nothing.
    ''' </summary>
    Private Function Find(Of T As Control)(name As String) As T
        Return CType(Form.Controls(name), T)
    End Function

    ''' <summary>
    ''' Polls every 100 ms for up to 20 s, then checks the condition once more so that a condition
    ''' met at the deadline still counts.
    ''' </summary>
    Private Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(20)
        Do Until condition() OrElse Now > deadline
            Threading.Thread.Sleep(100)
        Loop
        Return condition()
    End Function

    ''' <summary>
    ''' For example, "925" is checked against 925.JPG in InstallDir by comparing only the top-left
    ''' pixel. The disclaimer must name "925" and must not contain "926".
    ''' </summary>
    Private Sub AssertShows(board As String, other As String, ParamArray products As String())
        Assert.Equal(board, Find(Of ComboBox)("BoardBox").Text)
        Dim picture As New Bitmap(Path.Combine(InstallDir, board & ".JPG"))
        Assert.Equal(picture.GetPixel(0, 0), CType(Find(Of PictureBox)("BoardPic").Image, Bitmap).GetPixel(0, 0))
        Dim disclaimer As String = Find(Of RichTextBox)("Disclaimer").Text
        Assert.Contains(board, disclaimer)
        Assert.DoesNotContain(other, disclaimer)
        ' The sequence comparison checks order and count, so an extra, missing or reordered
        ' product fails.
        Assert.Equal(products, Find(Of ComboBox)("MenuBox").Items.Cast(Of Object).Select(Function(item) item.ToString()))
    End Sub

    <Fact>
    Public Sub StartShowsVersionAndBoard925()
        Open()
        Assert.Equal("PelteBex ver: REV 002 / REL 012", Find(Of Label)("lblVersion").Text)
        AssertShows("925", "926", "Product A", "Product B")
    End Sub

    <Fact>
    Public Sub ChoosingABoardSwapsPictureDisclaimerAndProducts()
        Open()
        ' Setting SelectedIndex raises the change handling synchronously, so the assertions that
        ' follow see the new board.
        Find(Of ComboBox)("BoardBox").SelectedIndex = 1
        AssertShows("926", "925", "Product C", "Product D")
        Find(Of ComboBox)("BoardBox").SelectedIndex = 0
        AssertShows("925", "926", "Product A", "Product B")
    End Sub

    ''' <summary>
    ''' product is a zero-based index into MenuBox, so Accept(1) picks "Product B" on board 925.
    ''' </summary>
    Private Sub Accept(product As Integer)
        Find(Of ComboBox)("MenuBox").SelectedIndex = product
        Find(Of Button)("Go").PerformClick()
    End Sub

    Private Shared Function Stub(name As String) As String
        Return File.ReadAllText(Path.Combine(InstallDir, "925", name))
    End Function

    Private Shared Function Landed(name As String) As String
        Return File.ReadAllText(Path.Combine(BoardData, name))
    End Function

    <Fact>
    Public Sub AcceptLandsTheBoardFilesAndStartsItsTool()
        Open()
        If Directory.Exists(BoardData) Then Directory.Delete(BoardData, True)
        Accept(1)
        ' These files are expected to keep their names, including the one in the ENCONFLS
        ' subfolder.
        For Each name As String In {"menu_a.txt", "lang_a.txt", "sit.enc", Path.Combine("ENCONFLS", "conf1.enc")}
            Assert.Equal(Stub(name), Landed(name))
        Next
        ' With the second product chosen, the _b variants are expected to land renamed as menu.txt
        ' and menu_eng.txt.
        Assert.Equal(Stub("menu_b.txt"), Landed("menu.txt"))
        Assert.Equal(Stub("lang_b.txt"), Landed("menu_eng.txt"))
        Assert.Equal({"Use this software only on", "Product B"}, File.ReadAllLines(Path.Combine(BoardData, "message.txt")))
        Dim ran As String = Path.Combine(BoardData, "tool-ran.txt")
        ' The tool runs as a separate process, so its output is polled until it names the chosen
        ' product.
        Assert.True(WaitFor(Function() File.Exists(ran) AndAlso File.ReadAllText(ran).Contains("Product B")))
        Assert.StartsWith("925 programming tool ran", File.ReadAllText(ran))
        Assert.True(Form.IsDisposed)
    End Sub

    ''' <summary>Presses Return on the display until the call returns, to answer its message boxes.</summary>
    Private Shared Sub Answering(click As Action)
        Dim done As Boolean = False
        ' Sends Return through xdotool every half second until click returns, answering any
        ' message box that would otherwise block it.
        Dim keys = Threading.Tasks.Task.Run(Sub()
                                                 Do Until done
                                                     Process.Start("xdotool", "key Return").WaitForExit()
                                                     Threading.Thread.Sleep(500)
                                                 Loop
                                             End Sub)
        click()
        done = True
        ' Waiting for the key task keeps stray keypresses from reaching the next test.
        keys.Wait()
    End Sub

    <Fact>
    Public Sub AcceptWithNoProductOnlySaysSo()
        Open()
        If Directory.Exists(BoardData) Then Directory.Delete(BoardData, True)
        Answering(Sub() Find(Of Button)("Go").PerformClick())
        ' With no product chosen, nothing is written and the window stays open.
        Assert.False(Directory.Exists(BoardData))
        Assert.False(Form.IsDisposed)
    End Sub

    <Fact>
    Public Sub AcceptDeletesAnEarlierRunsFilesButKeepsItsSitEnc()
        Open()
        If Directory.Exists(BoardData) Then Directory.Delete(BoardData, True)
        ' Builds an earlier run's state: sit.enc should survive, menu_a.txt should be replaced,
        ' and the other files should be removed.
        Directory.CreateDirectory(Path.Combine(BoardData, "ENCONFLS"))
        File.WriteAllText(Path.Combine(BoardData, "sit.enc"), "kept")
        File.WriteAllText(Path.Combine(BoardData, "menu_a.txt"), "old")
        File.WriteAllText(Path.Combine(BoardData, "old.txt"), "old")
        File.WriteAllText(Path.Combine(BoardData, "ENCONFLS", "old.enc"), "old")
        Accept(0)
        Assert.Equal("kept", Landed("sit.enc"))
        Assert.Equal(Stub("menu_a.txt"), Landed("menu_a.txt"))
        Assert.False(File.Exists(Path.Combine(BoardData, "old.txt")))
        Assert.False(File.Exists(Path.Combine(BoardData, "ENCONFLS", "old.enc")))
    End Sub

    <Fact>
    Public Sub ViewInstructionsHandsTheFileToIexplore()
        Open()
        Dim shown As String = Path.Combine(InstallDir, "iexplore-shown.txt")
        File.Delete(shown)
        Find(Of Button)("ViewIntruct").PerformClick()
        ' Waiting for the trailing line feed ensures the stub has finished writing before its
        ' contents are compared.
        Assert.True(WaitFor(Function() File.Exists(shown) AndAlso File.ReadAllText(shown).EndsWith(vbLf)))
        Assert.Equal(Path.Combine(InstallDir, "925 Instructions.mht"), File.ReadAllText(shown).TrimEnd())
    End Sub

    <Fact>
    Public Sub QuitClosesTheWindow()
        Open()
        Find(Of Button)("Cancel").PerformClick()
        Assert.True(Form.IsDisposed)
    End Sub

    <Fact>
    Public Sub StartWithoutTheRuntimeRunsTheInstallerOnceAndEnds()
        ' Works on a copy of the install folder, so removing the runtime file leaves InstallDir
        ' intact for the other tests.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "PelteBexNoRuntime")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Process.Start("cp", "-r """ & InstallDir & """ """ & folder & """").WaitForExit()
        ' The file name is the literal string, backslashes included, in the copied folder.
        Process.Start("rm", """" & folder & "/C:\Windows\SYSTEM32\MSVBVM60.dll""").WaitForExit()
        Dim ran As String = Path.Combine(folder, "vbrun60sp6-ran.txt")
        For launch As Integer = 1 To 2
            Dim program As Process = Process.Start(New ProcessStartInfo("mono", "PelteBex.exe") With {.WorkingDirectory = folder, .UseShellExecute = False})
            Answering(Sub() program.WaitForExit(30000))
            Assert.True(program.HasExited)
            Assert.Equal(0, program.ExitCode)
            ' A per-iteration copy of the loop counter gives the lambda a fixed value to compare
            ' against.
            Dim launches As Integer = launch
            Assert.True(WaitFor(Function() File.Exists(ran) AndAlso File.ReadAllLines(ran).Length >= launches))
            ' The extra second lets any late duplicate write appear, so the exact count proves one
            ' installer run per launch: 1 line, then 2.
            Threading.Thread.Sleep(1000)
            Assert.Equal(launch, File.ReadAllLines(ran).Length)
        Next
    End Sub
End Class
