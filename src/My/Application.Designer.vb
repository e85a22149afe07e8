Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MailMyFile_Setup.Main
        End Sub

    End Class

End Namespace
