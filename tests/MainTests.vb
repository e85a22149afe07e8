''' <summary>
''' Drives the real setup form. HOME (Documents) and MONO_REGISTRY_PATH point at a fresh folder for
''' the whole run (README), so each test first removes what an earlier one installed.
''' </summary>
Public Class MainTests

    ''' <summary>
    ''' Registry paths under HKEY_CLASSES_ROOT that install is expected to create and uninstall to
    ''' remove; entries ending in Settings point at Settings.exe and the rest at SendMail.exe, and
    ''' tests use Keys(0) and Keys(2) to set up a present or missing key.
    ''' </summary>
    Private Shared ReadOnly Keys As String() = {"*\shell\MailMyFile", "*\shell\MailMyFileSettings", "AllFilesystemObjects\shell\MailMyFile", "AllFilesystemObjects\shell\MailMyFileSettings"}
    ''' <summary>
    ''' Install folder under Documents; one test puts a plain file at this path so that creating the
    ''' folder fails.
    ''' </summary>
    Private ReadOnly Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\MailMyFile"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this cleanup runs before every test; the
    ''' folder path is cleared whether it holds a directory or a file, and passing False lets
    ''' missing keys be skipped without an exception.
    ''' </summary>
    Public Sub New()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        If File.Exists(Folder) Then File.Delete(Folder)
        For Each name As String In Keys
            Registry.ClassesRoot.DeleteSubKeyTree(name, False)
        Next
    End Sub

    Private Shared Function ShownForm() As MailMyFile_Setup.Main
        Dim form As New MailMyFile_Setup.Main()
        form.Show()
        Return form
    End Function

    ''' <summary>Clicks a button of the shown form and returns how many message boxes it closed.</summary>
    Private Shared Function Click(ByVal form As Form, ByVal button As String) As Integer
        ' While PerformClick is blocked inside a modal message box, the timer still ticks in that
        ' box's message loop, closes every open form other than the setup form, and counts it, so
        ' the result is the number of boxes the click showed.
        Dim closed As Integer = 0
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ' ToList copies the open forms first because closing one
                                       ' removes it from Application.OpenForms during the loop.
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToList()
                                           box.Close()
                                           closed += 1
                                       Next
                                   End Sub
            timer.Start()
            CType(form.Controls(button), Button).PerformClick()
            ' Application.Exit leaves a quit message that would end the next message box at once.
            Application.DoEvents()
        End Using
        Return closed
    End Function

    Private Shared Function KeyExists(ByVal name As String) As Boolean
        ' OpenSubKey returns Nothing for a missing key, which is what makes this a presence test.
        Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey(name)
            Return key IsNot Nothing
        End Using
    End Function

    ''' <summary>
    ''' Only the folder's existence decides which button a freshly shown form offers.
    ''' </summary>
    <Fact>
    Public Sub StartShowsInstallWhenFolderIsAbsentAndUninstallWhenItExists()
        Using form As MailMyFile_Setup.Main = ShownForm()
            Assert.True(form.Controls("btnsetup").Visible)
            Assert.False(form.Controls("btnuninstall").Visible)
        End Using
        Directory.CreateDirectory(Folder)
        Using form As MailMyFile_Setup.Main = ShownForm()
            Assert.False(form.Controls("btnsetup").Visible)
            Assert.True(form.Controls("btnuninstall").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub InstallWritesKeysAndBothProgramsAndSwapsButtons()
        Using form As MailMyFile_Setup.Main = ShownForm()
            Assert.Equal(1, Click(form, "btnsetup"))
            Assert.All(Keys, Sub(name) Assert.True(KeyExists(name & "\command"), name))
            ' Program and file are two quoted arguments with a space between them.
            For Each name As String In Keys
                Dim program As String = If(name.EndsWith("Settings"), "Settings.exe", "SendMail.exe")
                ' Reads the key's default value; for a name not ending in Settings the expected
                ' text is the quoted folder path ending in SendMail.exe, a space, then "%1" in
                ' quotes.
                Assert.Equal("""" & Folder & "\" & program & """ ""%1""", Registry.GetValue("HKEY_CLASSES_ROOT\" & name & "\command", "", Nothing))
            Next
            For Each program As String In {"SendMail.exe", "Settings.exe"}
                ' A non-empty file shows the embedded program was actually written out.
                Assert.True(New FileInfo(Folder & "\" & program).Length > 0, program)
            Next
            Assert.False(form.Controls("btnsetup").Visible)
            Assert.True(form.Controls("btnuninstall").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub InstallChangesNothingWhileTheMenuKeyExists()
        ' With only the first menu key already present, install shows no box, writes neither
        ' Keys(2) nor the folder, and keeps the install button.
        Registry.ClassesRoot.CreateSubKey(Keys(0)).Close()
        Using form As MailMyFile_Setup.Main = ShownForm()
            Assert.Equal(0, Click(form, "btnsetup"))
            Assert.False(KeyExists(Keys(2)))
            Assert.False(Directory.Exists(Folder))
            Assert.True(form.Controls("btnsetup").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub InstallFailureShowsMessageClosesAndLeavesTheKeys()
        ' Here the single box is the failure message, after which the form is disposed while all
        ' four keys stay written.
        File.WriteAllText(Folder, "a file where the folder goes")
        Using form As MailMyFile_Setup.Main = ShownForm()
            Assert.Equal(1, Click(form, "btnsetup"))
            Assert.True(form.IsDisposed)
            Assert.All(Keys, Sub(name) Assert.True(KeyExists(name), name))
        End Using
    End Sub

    <Fact>
    Public Sub UninstallRemovesKeysAndFolderAndSwapsButtons()
        Using form As MailMyFile_Setup.Main = ShownForm()
            Click(form, "btnsetup")
            Assert.Equal(1, Click(form, "btnuninstall"))
            Assert.All(Keys, Sub(name) Assert.False(KeyExists(name), name))
            Assert.False(Directory.Exists(Folder))
            Assert.True(form.Controls("btnsetup").Visible)
            Assert.False(form.Controls("btnuninstall").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub UninstallDoesNothingWhileTheMenuKeyIsMissing()
        Directory.CreateDirectory(Folder)
        Using form As MailMyFile_Setup.Main = ShownForm()
            Assert.Equal(0, Click(form, "btnuninstall"))
            Assert.True(Directory.Exists(Folder))
            Assert.True(form.Controls("btnuninstall").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub UninstallShowsErrorAndClosesWhenAKeyTreeIsMissing()
        Using form As MailMyFile_Setup.Main = ShownForm()
            Click(form, "btnsetup")
            ' Removing one key tree makes uninstall fail after showing its message; the first key
            ' and the folder are both left in place.
            Registry.ClassesRoot.DeleteSubKeyTree(Keys(2))
            Assert.Equal(1, Click(form, "btnuninstall"))
            Assert.True(form.IsDisposed)
            Assert.True(KeyExists(Keys(0)))
            Assert.True(Directory.Exists(Folder))
        End Using
    End Sub

    <Fact>
    Public Sub CloseStartsSettingsWhenInstalledAndCloses()
        Using form As MailMyFile_Setup.Main = ShownForm()
            Click(form, "btnsetup")
            ' When Settings.exe is present, close shows no box and disposes the form.
            Assert.Equal(0, Click(form, "btnclose"))
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub CloseShowsMessageAndStaysWhenSettingsIsMissing()
        Using form As MailMyFile_Setup.Main = ShownForm()
            Click(form, "btnsetup")
            ' Without Settings.exe the close button shows one message and the form stays visible.
            File.Delete(Folder & "\Settings.exe")
            Assert.Equal(1, Click(form, "btnclose"))
            Assert.True(form.Visible)
        End Using
    End Sub

End Class
