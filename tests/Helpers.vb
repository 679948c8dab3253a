' Helpers for the tests: a folder of files to scan, a scan through frm_main's default instance,
' the tree rendered as text, and a closer for modal boxes so that none can hang a test.
Friend Module Helpers

    Public ReadOnly T1 As New DateTime(2024, 1, 2, 10, 0, 0)
    Public ReadOnly T2 As New DateTime(2024, 2, 1, 9, 0, 0)
    Public ReadOnly T3 As New DateTime(2024, 3, 1, 9, 0, 0)
    Public ReadOnly T4 As New DateTime(2024, 4, 1, 8, 0, 0)
    Public ReadOnly T5 As New DateTime(2024, 4, 2, 8, 0, 0)
    Public ReadOnly T6 As New DateTime(2024, 5, 5, 5, 5, 5)

    Public Function Main() As Global.finddoublefile.frm_main
        Return Global.finddoublefile.My.MyProject.Forms.frm_main
    End Function

    Public Function Drucken() As Global.finddoublefile.frm_drucken
        Return Global.finddoublefile.My.MyProject.Forms.frm_drucken
    End Function

    ' Closes the default instances, so that the next test starts with new ones.
    Public Sub CloseForms()
        Global.finddoublefile.My.MyProject.Forms.frm_drucken = Nothing
        Global.finddoublefile.My.MyProject.Forms.frm_main = Nothing
    End Sub

    ' A folder in which a, b, c, c/d and e each start at most one group of a category, so that the
    ' groups have a fixed order; e holds a second group of same.txt, of another size; unique.dat is
    ' a double in no category.
    Public Function MakeFolder() As String
        Dim root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Write(root, "a/same.txt", "hello", T1)
        Write(root, "b/same.txt", "hello", T1)
        Write(root, "b/ns.txt", "abcd", T2)
        Write(root, "c/d/ns.txt", "wxyz", T3)
        Write(root, "c/n.txt", "ab", T4)
        Write(root, "c/d/n.txt", "abcdef", T5)
        Write(root, "b/x1.bin", "1234567", T6)
        Write(root, "c/y1.bin", "7654321", T6)
        Write(root, "e/same.txt", "hello again", T2)
        Write(root, "e/f/same.txt", "hello again", T2)
        Write(root, "c/unique.dat", "uniqueuniqueunique", New DateTime(2024, 6, 6, 6, 6, 6))
        Return root
    End Function

    Private Sub Write(ByVal root As String, ByVal name As String, ByVal text As String, ByVal time As DateTime)
        Dim file As String = Path.Combine(root, name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, text & vbLf)
        IO.File.SetLastWriteTime(file, time)
    End Sub

    ' Starten on the shown main form, with the folder that the shell stand-in answers.
    Public Sub Scan(ByVal folder As String)
        Environment.SetEnvironmentVariable("SHELL_BROWSEFORFOLDER", folder)
        Try
            Main().Show()
            Main().btn_starten.PerformClick()
        Finally
            Environment.SetEnvironmentVariable("SHELL_BROWSEFORFOLDER", Nothing)
        End Try
    End Sub

    ' A file's date as the scan records it, and its detail line.
    Public Function Datum(ByVal time As DateTime) As String
        Return time.Date & " " & time.Hour & ":" & time.Minute & ":" & time.Second
    End Function

    Public Function Detail(ByVal time As DateTime, ByVal bytes As Integer) As String
        Return Datum(time) & ", Größe: " & Format(bytes / 1024, "##,##0.00") & " kb"
    End Function

    ' Each group of a category as "label {child {detail}; child}", children sorted.
    Public Function Groups(ByVal category As Integer) As String()
        Return Main().txt_liste.Nodes(category).Nodes.Cast(Of TreeNode)().Select(AddressOf Render).ToArray()
    End Function

    Private Function Render(ByVal node As TreeNode) As String
        If node.Nodes.Count = 0 Then Return node.Text
        Dim children = node.Nodes.Cast(Of TreeNode)().Select(AddressOf Render).OrderBy(Function(s) s, StringComparer.Ordinal)
        Return node.Text & " {" & String.Join("; ", children) & "}"
    End Function
End Module

' While it lives, closes every modal box that opens and keeps its type and text.
Friend Class ModalCloser
    Implements IDisposable

    Private WithEvents _Timer As New Timer With {.Interval = 300}
    Public ReadOnly Closed As New List(Of String)

    Public Sub New()
        _Timer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _Timer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
            Closed.Add(box.GetType().Name & ": " & box.Text)
            box.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Timer.Dispose()
    End Sub
End Class
