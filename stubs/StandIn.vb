' Stand-in for SendMail.exe and Settings.exe, the mail tool's own two programs, which can't be had here.
' stubs/SendMail and stubs/Settings build it under those two names, and the setup embeds both. When
' run it only prints its own name and the arguments it was given.
Module StandIn

    Sub Main(ByVal args() As String)
        Console.WriteLine(Reflection.Assembly.GetEntryAssembly().GetName().Name & " " & String.Join(" ", args))
    End Sub

End Module
