' Copies a resource embedded in the running assembly out to a file on disk; the installer form
' uses it to unpack its executables.
Imports System.IO
Imports System.Reflection

Module Module1

    ''' <summary>
    ''' Scans the manifest resource names for one that contains resourceName, ignoring case, and
    ''' copies that resource's whole stream into a file created or overwritten at fileName. If no
    ''' name matches, no file is written.
    ''' </summary>
    Public Sub SaveToDisk(ByVal resourceName As String, ByVal fileName As String)
        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        For Each asmResourceName As String In asm.GetManifestResourceNames
            If asmResourceName.ToLower.IndexOf(resourceName.ToLower) <> -1 Then
                Using asmResourceStream As Stream = asm.GetManifestResourceStream(asmResourceName)
                    If asmResourceStream IsNot Nothing Then
                        Using asmBinaryReader As New BinaryReader(asmResourceStream)
                            ' The whole resource is read into memory at once, with its length
                            ' converted to Integer.
                            Dim buffer() As Byte = asmBinaryReader.ReadBytes(CInt(asmResourceStream.Length))
                            Using fileStream As New FileStream(fileName, FileMode.Create)
                                Using resourceWriter As New BinaryWriter(fileStream)
                                    resourceWriter.Write(buffer)
                                    resourceWriter.Close()
                                End Using
                            End Using
                        End Using
                    End If
                End Using
                ' Stops at the first match, so a later resource whose name also contains the text
                ' is ignored.
                Exit For
            End If
        Next
    End Sub

End Module
