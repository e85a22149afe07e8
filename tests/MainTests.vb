''' <summary>
''' Drives the real setup form. HOME (Documents) and MONO_REGISTRY_PATH point at a fresh folder for
''' the whole run (README), so each test first removes what an earlier one installed.
''' </summary>
Public Class MainTests

    Private ReadOnly Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\MailMyFile"

    Public Sub New()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub StartShowsInstallWhenFolderIsAbsentAndUninstallWhenItExists()
        Using form As New MailMyFile_Setup.Main()
            form.Show()
            Assert.True(form.Controls("btnsetup").Visible)
            Assert.False(form.Controls("btnuninstall").Visible)
        End Using
        Directory.CreateDirectory(Folder)
        Using form As New MailMyFile_Setup.Main()
            form.Show()
            Assert.False(form.Controls("btnsetup").Visible)
            Assert.True(form.Controls("btnuninstall").Visible)
        End Using
    End Sub

End Class
