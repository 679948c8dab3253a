''' <summary>
''' Scans the MakeFolder tree through frm_main and compares each category, rendered by Groups, with
''' groups built from the known folders, dates and sizes. Other tests check that a cancelled folder
''' choice leaves the form empty and that FileSearcher descends into subfolders only when asked.
''' </summary>
Public Class ScanTests

    ' Starten lists each group of doubles once under its categories and enables Drucken.
    <Fact>
    Public Sub StartenListsTheDoublesOfEachCategory()
        Try
            Dim r As String = MakeFolder()
            Dim a As String = Path.Combine(r, "a"), b As String = Path.Combine(r, "b")
            Dim c As String = Path.Combine(r, "c"), d As String = Path.Combine(c, "d")
            ' Sizes include the line feed that Write appends, so "hello" is 6 bytes and "abcd" is
            ' 5.
            Dim same As String = "same.txt {" & a & " {" & Detail(T1, 6) & "}; " & b & " {" & Detail(T1, 6) & "}}"
            Dim e As String = Path.Combine(r, "e"), f As String = Path.Combine(e, "f")
            Dim ns As String = "ns.txt {" & b & " {" & Detail(T2, 5) & "}; " & d & " {" & Detail(T3, 5) & "}}"
            ' A second group of the same name, of another size, is listed too.
            Dim same2 As String = "same.txt {" & e & " {" & Detail(T2, 12) & "}; " & f & " {" & Detail(T2, 12) & "}}"
            Scan(r)

            ' ns.txt is left out of category 0 because its two dates differ; category 2 joins all
            ' four same.txt files and adds n.txt even though its sizes, 3 and 7, differ.
            Assert.Equal({same, same2}, Groups(0))
            Assert.Equal({same, ns, same2}, Groups(1))
            Assert.Equal({"same.txt {" & a & " {" & Detail(T1, 6) & "}; " & b & " {" & Detail(T1, 6) & "}; " & e & " {" & Detail(T2, 12) & "}; " & f & " {" & Detail(T2, 12) & "}}",
                          ns, "n.txt {" & c & " {" & Detail(T4, 3) & "}; " & d & " {" & Detail(T5, 7) & "}}"}, Groups(2))
            ' Size-and-date groups are labelled by date and kilobytes, where 6 / 1024 ≈ 0.006
            ' rounds to 0.01; ordinal sorting puts e\f's file before e's because f precedes s.
            Assert.Equal({Datum(T1) & ", 0.01 kb {" & a & "\same.txt; " & b & "\same.txt}",
                          Datum(T6) & ", 0.01 kb {" & b & "\x1.bin; " & c & "\y1.bin}",
                          Datum(T2) & ", 0.01 kb {" & f & "\same.txt; " & e & "\same.txt}"}, Groups(3))
            Assert.Equal(r, Main().txt_pfad.Text)
            Assert.True(Main().btn_drucken.Enabled)
        Finally
            CloseForms()
        End Try
    End Sub

    ' A folder dialog that is cancelled gives back no path: nothing is scanned.
    <Fact>
    Public Sub CancelledFolderDialogScansNothing()
        Try
            Main().Show()
            Using closer As New ModalCloser()
                Main().btn_starten.PerformClick()
                ' With no folder variable set, the folder dialog opens; closing it as the one
                ' modal box counts as a cancel.
                Assert.Equal(1, closer.Closed.Count)
            End Using
            Assert.Equal("", Main().txt_pfad.Text)
            For category As Integer = 0 To 3
                Assert.Empty(Groups(category))
            Next
            Assert.False(Main().btn_drucken.Enabled)
        Finally
            CloseForms()
        End Try
    End Sub

    <Fact>
    Public Sub SearchLeavesSubfoldersOutUnlessRecursiveAndClearsMatches()
        Dim r As String = MakeFolder()
        Dim fs As New Global.finddoublefile.FileSearcher("*.*")
        fs.Search(Path.Combine(r, "c"), True)
        ' c holds three files and c/d two more, so the recursive search finds 5.
        Assert.Equal(5, fs.Matches.Count)
        fs.Search(Path.Combine(r, "c"), False)
        Assert.Equal({"n.txt", "unique.dat", "y1.bin"}, fs.Matches.Cast(Of FileInfo)().Select(Function(f) f.Name).OrderBy(Function(n) n).ToArray())
    End Sub
End Class
