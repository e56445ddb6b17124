' Stand-in for the Windows Script Host object model (IWshRuntimeLibrary, COM): WshShell.CreateShortcut
' and IWshShortcut, whose Save writes the shortcut file with the properties set, one "Name=Value" a line
' (a text file in place of the binary Windows .lnk). Only the members the manager calls.
Namespace IWshRuntimeLibrary

    Public Class WshShell
        Public Function CreateShortcut(ByVal PathLink As String) As Object
            Return New IWshShortcut With {.FullName = PathLink}
        End Function
    End Class

    Public Class IWshShortcut
        Public FullName, TargetPath, Arguments, WorkingDirectory, Hotkey, Description, IconLocation As String
        Public WindowStyle As Integer = 1

        Public Sub Save()
            System.IO.File.WriteAllLines(FullName, {"[Shortcut]", "TargetPath=" & TargetPath, "Arguments=" & Arguments, _
                "WorkingDirectory=" & WorkingDirectory, "Hotkey=" & Hotkey, "WindowStyle=" & WindowStyle, _
                "Description=" & Description, "IconLocation=" & IconLocation})
        End Sub
    End Class

End Namespace
