''' <summary>
''' Drives frm_drucken through frm_main after a scan of the MakeFolder tree: Drucken writes
''' finddoublefile.txt in the working directory and disposes the dialog, while Abbrechen disposes it
''' and writes nothing. Each test calls CloseForms in Finally, so even a failed assertion leaves new
''' default instances for the next test.
''' </summary>
Public Class PrintTests

    ' After a scan, Drucken on frm_main opens frm_drucken; its Drucken writes the report
    ' of the chosen criterion, prints it on the default printer and closes the dialog.
    <Fact>
    Public Sub DruckenWritesAndPrintsTheReportOfTheChosenCriterion()
        Try
            Dim r As String = MakeFolder()
            Dim a As String = Path.Combine(r, "a"), b As String = Path.Combine(r, "b")
            Scan(r)
            Main().btn_drucken.PerformClick()
            Dim dialog = Drucken()
            Assert.True(dialog.Visible)
            dialog.rad_2.Checked = True
            ' Any modal box raised while printing is closed and recorded rather than hanging the
            ' test; an empty list shows that none opened.
            Using closer As New ModalCloser()
                dialog.btn_drucken.PerformClick()
                Assert.Empty(closer.Closed)
            End Using
            Assert.True(dialog.IsDisposed)
            ' Each group is its file name, then for each file its folder after an arrow and its
            ' detail indented ten spaces, then an empty line; "hello" plus the line feed Write
            ' appends makes 6 bytes.
            Dim expected As String() = {"Find double file - Version 1.0", "--", "Gewähltes Verzeichnis: " & r,
                "Ausdruck: Name und Größe gleich", "--", " ",
                "same.txt", "   --> " & a, "          " & Detail(T1, 6), "   --> " & b, "          " & Detail(T1, 6), "",
                "ns.txt", "   --> " & b, "          " & Detail(T2, 5), "   --> " & Path.Combine(r, "c", "d"), "          " & Detail(T3, 5), "",
                "same.txt", "   --> " & Path.Combine(r, "e"), "          " & Detail(T2, 12), "   --> " & Path.Combine(r, "e", "f"), "          " & Detail(T2, 12), ""}
            Assert.Equal(String.Join(vbCr, expected) & vbCr, File.ReadAllText("finddoublefile.txt"))
        Finally
            CloseForms()
        End Try
    End Sub

    ' Abbrechen closes the dialog and writes no report.
    <Fact>
    Public Sub AbbrechenClosesWithoutReport()
        Try
            ' Deleted first, so a report left by an earlier test cannot pass for one.
            File.Delete("finddoublefile.txt")
            Scan(MakeFolder())
            Main().btn_drucken.PerformClick()
            Dim dialog = Drucken()
            dialog.btn_abbrechen.PerformClick()
            Assert.True(dialog.IsDisposed)
            Assert.False(File.Exists("finddoublefile.txt"))
        Finally
            CloseForms()
        End Try
    End Sub
End Class
