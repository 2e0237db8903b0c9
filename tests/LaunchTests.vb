''' <summary>
''' The Launch window's jobs, run as the README's start command runs them: from an install folder
''' (the build output with stubs/ copied in) as the current folder, with that folder on PATH.
''' </summary>
Public Class LaunchTests
    Implements IDisposable

    Private Shared ReadOnly InstallDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
    Private Form As Launch

    Shared Sub New()
        Dim dir As String = InstallDir
        Do Until Directory.Exists(Path.Combine(dir, "stubs"))
            dir = Path.GetDirectoryName(dir)
        Loop
        Process.Start("cp", "-r """ & Path.Combine(dir, "stubs") & "/."" """ & InstallDir & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", InstallDir & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Private Sub Open()
        ChDir(InstallDir)
        Form = New Launch()
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
        ChDir(InstallDir)
    End Sub

    Private Function Find(Of T As Control)(name As String) As T
        Return CType(Form.Controls(name), T)
    End Function

    Private Sub AssertShows(board As String, other As String, ParamArray products As String())
        Assert.Equal(board, Find(Of ComboBox)("BoardBox").Text)
        Dim picture As New Bitmap(Path.Combine(InstallDir, board & ".JPG"))
        Assert.Equal(picture.GetPixel(0, 0), CType(Find(Of PictureBox)("BoardPic").Image, Bitmap).GetPixel(0, 0))
        Dim disclaimer As String = Find(Of RichTextBox)("Disclaimer").Text
        Assert.Contains(board, disclaimer)
        Assert.DoesNotContain(other, disclaimer)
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
        Find(Of ComboBox)("BoardBox").SelectedIndex = 1
        AssertShows("926", "925", "Product C", "Product D")
        Find(Of ComboBox)("BoardBox").SelectedIndex = 0
        AssertShows("925", "926", "Product A", "Product B")
    End Sub
End Class
