' Stand-in for Windows Explorer (ExplorerStandIn.exe, started by the run folder's explorer.exe), the host
' program the manager's database dialog opens with "/select,<file>": a window titled with the folder
' that lists its entries, the file asked for selected. "<folder>" shows that folder; nothing, the current one.
Imports System.IO
Imports System.Windows.Forms

Module M_Explorer

    Sub Main(ByVal args As String())
        Dim arg As String = String.Join(" ", args).Trim.Trim(""""c)
        Dim folder As String = Directory.GetCurrentDirectory
        Dim selected As String = ""
        If arg.StartsWith("/select,", StringComparison.OrdinalIgnoreCase) Then
            Dim target As String = Path.GetFullPath(arg.Substring(8).Trim(""""c))
            folder = Path.GetDirectoryName(target)
            selected = Path.GetFileName(target)
        ElseIf arg <> "" Then
            folder = Path.GetFullPath(arg)
        End If

        Dim lst As New ListBox With {.Dock = DockStyle.Fill}
        For Each entry As String In Directory.GetFileSystemEntries(folder)
            lst.Items.Add(Path.GetFileName(entry))
        Next
        lst.SelectedItem = If(lst.Items.Contains(selected), selected, Nothing)
        Dim frm As New Form With {.Text = folder, .Width = 480, .Height = 320}
        frm.Controls.Add(lst)
        Application.Run(frm)
    End Sub

End Module
