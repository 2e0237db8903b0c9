Imports System.IO
Imports System.Configuration
Public Class Launch
    Dim Conf As New AppSettingsReader

    Private AppPath As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Save current directory as the application path
        AppPath = CurDir() & Path.DirectorySeparatorChar
        ' AppPath must be set before this check, because the installer prompt and copy build
        ' their paths from it.
        If Not CheckInstalled() Then
            End
        End If

    End Sub

    Private Sub Launch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = My.Settings.Version
        ' Setting the index raises BoardBox_SelectedIndexChanged, so the picture and MenuBox
        ' options are loaded before the form is shown.
        BoardBox.SelectedIndex = 0

        ' End stops the whole application at once when the runtime is missing.
        If Not CheckInstalled() Then
            End
        End If

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub Go_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Go.Click
        Dim StartString As String
        Dim F1 As String
        Dim fItem As ListItem
        Dim oFile As StreamWriter
        Dim TempDir As String


        ' MenuBox is a DropDownList with no default selection, so nothing is chosen until the
        ' user picks an item.
        If IsNothing(MenuBox.SelectedItem) Then
            MsgBox("You must first select a menu option.")
            Exit Sub
        End If

        'Delete any existing programming files.
        TempDir = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\" & BoardBox.Text
        If Not Directory.Exists(TempDir) Then
            Directory.CreateDirectory(TempDir)
            Directory.CreateDirectory(TempDir & "\ENCONFLS")
        Else
            For Each ff As String In Directory.GetFiles(TempDir & "\ENCONFLS")
                File.Delete(ff)
            Next
            ' An existing sit.enc stays, as CopyMain keeps it.
            For Each ff As String In Directory.GetFiles(TempDir)
                If Path.GetFileName(ff).ToLower <> "sit.enc" Then File.Delete(ff)
            Next
        End If
        'Copy the required programming files to the all users app data path
        CopyMain()
        ' The destination ENCONFLS folder must already exist under the board folder.
        CopyENCONFLS()

        'Get the selected listitem
        fItem = MenuBox.SelectedItem

        'Write the selected Menu to the config file
        StartString = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\" & BoardBox.Text & "\" & Conf.GetValue("Menu", GetType(String))
        ' Tag is a file name relative to the board folder. It is copied over the file named by
        ' the "Menu" setting.
        F1 = AppPath & BoardBox.Text & "\" & fItem.Tag

        File.Copy(F1, StartString, True)

        'Write the selected menu language file to the all users app data path
        StartString = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\" & BoardBox.Text & "\menu_eng.txt"
        ' The language file is always written as menu_eng.txt, whatever its source name.
        F1 = AppPath & BoardBox.Text & "\" & fItem.Lang
        File.Copy(F1, StartString, True)


        'Write the selected option to the program config file

        StartString = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\" & BoardBox.Text & "\" & Conf.GetValue(BoardBox.Text & "Program", GetType(String))

        ' False overwrites any earlier notice instead of appending to it.
        oFile = New StreamWriter(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\" & BoardBox.Text & "\message.txt", False)

        oFile.WriteLine("Use this software only on")
        oFile.WriteLine(MenuBox.Text)
        oFile.Close()
        ' The started tool inherits this as its working directory, so its relative paths
        ' resolve in the board folder.
        ChDir(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\" & BoardBox.Text)

        ' StartString now holds the program path from the "<board>Program" setting. The tool
        ' is not waited on.
        Process.Start(StartString)


        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies only the top-level files of AppPath\&lt;board&gt;, keeping the board folder in
    ''' the target path.
    ''' </summary>
    Sub CopyMain()
        'This sub will copy the needed files into the Documents and Settings, All Users\Application Data\ folder and inits subs
        Dim ff As String, Target As String
        Dim Fname As String
        For Each ff In Directory.GetFiles(AppPath & BoardBox.Text)
            ' Example: AppPath "C:\Tool\" and ff "C:\Tool\925\a.dat" give "925\a.dat".
            Fname = ff.Replace(AppPath, "")
            Target = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\" & Fname
            If Path.GetFileName(Fname).ToLower = "sit.enc" Then
                If Not File.Exists(Target) Then
                    CopyTheFile(ff, Target)
                End If
            Else
                CopyTheFile(ff, Target)
            End If
        Next
    End Sub
    Sub CopyTheFile(ByVal Source As String, ByVal Destination As String)
        ' This sub will copy a source file to a destination.
        '
        ' Copy a file to another location and 
        ' overwrite the destination file if it 
        ' already exists.
        Dim fileCOPY As New IO.FileInfo(Source)
        fileCOPY.CopyTo(Destination, True)
    End Sub
    Sub CopyENCONFLS()
        'This sub will copy the files into the \Documents and Settings\All Users\Application Data\ENCONFLS dir
        Dim fileCOPY As IO.FileInfo
        ' Throws if the board's source folder has no ENCONFLS subfolder.
        For Each ff As String In Directory.GetFiles(AppPath & BoardBox.Text & "\ENCONFLS")
            fileCOPY = New FileInfo(ff)
            fileCOPY.CopyTo(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\" & ff.Replace(AppPath, ""), True)
        Next ff
    End Sub
    ''' <summary>
    ''' Returns True when MSVBVM60.dll is found. Otherwise it starts the installer and returns
    ''' False, so the caller must exit.
    ''' </summary>
    Public Function CheckInstalled() As Boolean
        Dim DirPath As String

        ' Version 5.0 is Windows 2000, whose system folder is C:\Winnt.
        If Environment.OSVersion.Version.Major = 5 And Environment.OSVersion.Version.Minor = 0 Then
            DirPath = "C:\Winnt"
        Else
            DirPath = "C:\Windows"
        End If

        If File.Exists(DirPath & "\SYSTEM32\MSVBVM60.dll") OrElse File.Exists(DirPath & "\SysWOW64\MSVBVM60.dll") Then
            Return True
        Else
            MsgBox("Press OK to run the VB6SP6 runtime installer.  If you have problems, you can manually run the install from " & AppPath & "Installer\ at anytime prior to hitting the ACCEPT button.")
            File.Copy(AppPath & "\Installer\vbrun60sp6.exe", My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\vbrun60sp6.exe", True)
            ' The installer runs on its own; this method does not wait for it.
            Process.Start(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\vbrun60sp6.exe")
            MsgBox("Relaunch the application after the VB6 runtime files are installed.")
            Return False
        End If

    End Function
    Private Sub ViewIntruct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewIntruct.Click
        Process.Start("iexplore", AppPath & "925 Instructions.mht")
    End Sub

    Private Sub BoardBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoardBox.SelectedIndexChanged
        BoardPic.Image?.Dispose()
        ' Each selection swaps the other board's number in the disclaimer for this one.
        Select Case BoardBox.Text
            Case "925"
                Disclaimer.Text = Replace(Disclaimer.Text, "926", "925")
                BoardPic.Image = New Bitmap(AppPath & "925.JPG")
            Case "926"
                Disclaimer.Text = Replace(Disclaimer.Text, "925", "926")
                BoardPic.Image = New Bitmap(AppPath & "926.JPG")
        End Select

        Call LoadOptions(BoardBox.Text)

    End Sub
    ''' <summary>
    ''' Reads numbered keys such as "925OptionText1" up to the "&lt;Board&gt;Option Count"
    ''' value; a count of 0 leaves the list empty.
    ''' </summary>
    Public Sub LoadOptions(ByVal Board As String)
        Dim x As Short
        Dim listItem As ListItem
        MenuBox.Items.Clear()
        For x = 1 To Conf.GetValue(Board & "Option Count", GetType(System.Int16))
            listItem = New ListItem()
            listItem.Value = Conf.GetValue(Board & "OptionText" & x, GetType(System.String))
            listItem.Tag = Conf.GetValue(Board & "OptionMenu" & x, GetType(System.String))
            listItem.Lang = Conf.GetValue(Board & "OptionLang" & x, GetType(System.String))
            ' Add the list item
            MenuBox.Items.Add(listItem)
        Next x
    End Sub
End Class
