' Installs and removes right-click shell menu entries for files and file-system objects. The
' entries are backed by two executables that are unpacked from this program's embedded resources
' into a MailMyFile folder under the user's documents. On load, the form chooses between the
' install and uninstall buttons only by whether that folder exists. Installing writes the registry
' verbs first, then creates the folder and extracts the executables through Module1.SaveToDisk;
' uninstalling deletes the verbs and then the folder. Both button handlers treat the
' "*\shell\MailMyFile" key as the sign that an installation already exists.
Imports System.IO
Imports System.Threading
Imports System
Imports Microsoft.Win32


Public Class Main

    Private Sub btnsetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetup.Click

        Try
            Dim result As RegistryKey
            ' If this key exists, the handle is closed and the handler returns without writing
            ' anything, so a second click cannot rewrite an existing installation.
            result = Registry.ClassesRoot.OpenSubKey("*\shell\MailMyFile")
            If result Is Nothing Then
            Else
                result.Close()
                Exit Sub
            End If
            ' Each verb gets its display text as the default value, an icon path and Position
            ' "Bottom". Its command subkey holds the quoted executable path followed by a quoted
            ' "%1", which the shell replaces with the clicked item's path, so paths containing
            ' spaces stay a single argument.
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\*\shell\MailMyFile", "", "MailMyFile")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\*\shell\MailMyFile", "icon", Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile\SendMail.exe")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\*\shell\MailMyFile", "Position", "Bottom")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\*\shell\MailMyFile\command", "", """" + Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile\SendMail.exe" + """" + " ""%1""")

            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\*\shell\MailMyFileSettings", "", "MailMyFile Settings")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\*\shell\MailMyFileSettings", "icon", Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile\Settings.exe")
            ' The empty Extended value hides the Settings verb from the normal menu; the shell
            ' shows it only when Shift is held while right-clicking.
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\*\shell\MailMyFileSettings", "Extended", "")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\*\shell\MailMyFileSettings", "Position", "Bottom")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\*\shell\MailMyFileSettings\command", "", """" + Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile\Settings.exe" + """" + " ""%1""")

            ' Both verbs are written again under AllFilesystemObjects, which also covers folders,
            ' not only files.
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\AllFilesystemObjects\shell\MailMyFile", "", "MailMyFile")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\AllFilesystemObjects\shell\MailMyFile", "icon", Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile\SendMail.exe")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\AllFilesystemObjects\shell\MailMyFile", "Position", "Bottom")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\AllFilesystemObjects\shell\MailMyFile\command", "", """" + Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile\SendMail.exe" + """" + " ""%1""")

            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\AllFilesystemObjects\shell\MailMyFileSettings", "", "MailMyFile Settings")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\AllFilesystemObjects\shell\MailMyFileSettings", "icon", Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile\Settings.exe")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\AllFilesystemObjects\shell\MailMyFileSettings", "Extended", "")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\AllFilesystemObjects\shell\MailMyFileSettings", "Position", "Bottom")
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\AllFilesystemObjects\shell\MailMyFileSettings\command", "", """" + Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile\Settings.exe" + """" + " ""%1""")


            ' The folder is created only after the registry writes. CreateDirectory does nothing
            ' if the folder is already there.
            Dim mainDir As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile"
            Directory.CreateDirectory(mainDir)

            ' SaveToDisk takes the first embedded resource whose name contains the given text,
            ' ignoring case, and overwrites any file already at the target path.
            Module1.SaveToDisk("SendMail.exe", Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile\SendMail.exe")
            Module1.SaveToDisk("Settings.exe", Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile\Settings.exe")


            Call Thread.Sleep(1000)
            btnsetup.Visible = False
            btnuninstall.Visible = True
            MsgBox("MailMyFile has successfully been installed")
        Catch
            ' Any exception ends the application without undoing keys or files already written.
            MsgBox("There was a problem Installing MailMyFile")
            Call Application.Exit()
        End Try
    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shows the documents folder path that every install path in this form is built from.
        txttest.Text = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        Dim mainDir As String
        Try
            mainDir = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile"
            ' Only the folder's existence decides which button appears; registry keys are not
            ' checked here.
            If Directory.Exists(mainDir) Then
                btnuninstall.Visible = True
                btnsetup.Visible = False
                Exit Sub
            Else
                btnuninstall.Visible = False
                btnsetup.Visible = True
            End If
        Catch
            MsgBox("There was a problem locating if application is setup already or not")
            Call Application.Exit()
        End Try

    End Sub

    Private Sub btnuninstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnuninstall.Click
        Try
            ' Nothing is removed unless "*\shell\MailMyFile" exists; otherwise the click does
            ' nothing and shows no message.
            Dim result As RegistryKey = My.Computer.Registry.ClassesRoot.OpenSubKey("*\shell\MailMyFile")
            If result Is Nothing Then
            Else
                result.Close()
                Call Thread.Sleep(1000)
                ' Each shell key is reopened writable for a single DeleteSubKeyTree call, which
                ' throws if the named subkey is absent. A throw jumps to the Catch, so later keys
                ' and the folder are left as they are.
                Dim Key As RegistryKey = Registry.ClassesRoot.OpenSubKey("AllFilesystemObjects\shell", True)
                Key.DeleteSubKeyTree("MailMyFile")
                Key.Close()
                Dim oKeySettings As RegistryKey = Registry.ClassesRoot.OpenSubKey("AllFilesystemObjects\shell", True)
                oKeySettings.DeleteSubKeyTree("MailMyFileSettings")
                oKeySettings.Close()


                Dim KeyShell As RegistryKey = Registry.ClassesRoot.OpenSubKey("*\shell", True)
                KeyShell.DeleteSubKeyTree("MailMyFile")
                KeyShell.Close()
                Dim oKeyShellSettings As RegistryKey = Registry.ClassesRoot.OpenSubKey("*\shell", True)
                oKeyShellSettings.DeleteSubKeyTree("MailMyFileSettings")
                oKeyShellSettings.Close()


                ' Recursive delete removes the folder together with everything extracted into it.
                Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile", True)
                Call Thread.Sleep(1000)
                btnsetup.Visible = True
                btnuninstall.Visible = False
                MsgBox("MailMyFile has been successfully been uninstalled")
            End If
        Catch
            MsgBox("There was an error locating files to uninstall")
            Application.Exit()
        End Try

    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Try
            ' A visible uninstall button stands for "installed", so closing first launches the
            ' extracted Settings.exe and then exits; otherwise it only exits.
            If btnuninstall.Visible = True Then
                Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MailMyFile\Settings.exe")
                Application.Exit()
            Else
                Application.Exit()
            End If
        Catch
            ' If Settings.exe cannot be started, the form stays open after the message.
            MsgBox("There was a problem loading Settings")
        End Try
    End Sub

    Private Sub lbl2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl2.Click
        ' Both labels open the same web page through the shell's default handler.
        System.Diagnostics.Process.Start("http://www.contoso-works.example")
    End Sub

    Private Sub lbl3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl3.Click
        System.Diagnostics.Process.Start("http://www.contoso-works.example")

    End Sub
End Class
