' Stand-in for the Windows shell's Shell.Application, which has no COM server here. Only
' BrowseForFolder, the one member the program calls: it shows Windows Forms' folder dialog and
' gives back a folder whose Self.Path is the chosen path, or "" when the dialog is cancelled.
' Where the environment variable SHELL_BROWSEFORFOLDER is set, it answers with that folder and
' shows no dialog.
<Runtime.InteropServices.ProgId("Shell.Application")> _
Public Class ShellApplication

    Public Function BrowseForFolder(ByVal hwnd As Integer, ByVal title As String, ByVal options As Integer) As ShellFolder
        Dim chosen As String = Environment.GetEnvironmentVariable("SHELL_BROWSEFORFOLDER")
        If chosen Is Nothing Then
            Using dialog As New FolderBrowserDialog()
                dialog.Description = title
                chosen = If(dialog.ShowDialog() = DialogResult.OK, dialog.SelectedPath, "")
            End Using
        End If
        Return New ShellFolder(chosen)
    End Function
End Class

Public Class ShellFolder
    Public ReadOnly Property Self As ShellFolderItem

    Public Sub New(ByVal path As String)
        Self = New ShellFolderItem(path)
    End Sub
End Class

Public Class ShellFolderItem
    Public ReadOnly Property Path As String

    Public Sub New(ByVal path As String)
        Me.Path = path
    End Sub
End Class
