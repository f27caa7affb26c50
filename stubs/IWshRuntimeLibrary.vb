' Stand-in for IWshRuntimeLibrary, the Windows Script Host's COM library (there is no COM here):
' Save writes the shortcut as plain text, its four values one a line, not as a binary .lnk.
Namespace Global.IWshRuntimeLibrary
    Public Class WshShell
        Public Function CreateShortcut(PathLink As String) As WshShortcut
            Return New WshShortcut With {.FullName = PathLink}
        End Function
    End Class

    Public Class WshShortcut
        Friend FullName As String
        Public TargetPath, IconLocation, Description, WorkingDirectory As String

        Public Sub Save()
            IO.File.WriteAllLines(FullName, {TargetPath, IconLocation, Description, WorkingDirectory})
        End Sub
    End Class
End Namespace
