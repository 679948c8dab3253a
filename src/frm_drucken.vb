' Writes the duplicate-file groups shown in the main form's tree to a text file, then prints that
' file. The print button handler picks one of three top-level branches of txt_liste by radio
' button and writes each group node followed by its indented child entries. It then reopens the
' file as a reader held in a field. pd_PrintPage, raised by the PrintDocument once per page, keeps
' reading from that same reader, so the reader and font must exist before Print and are released
' only after it returns.
Imports System.IO
Imports System.Drawing.Printing

Public Class frm_drucken
    Private Sub btn_abbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_abbrechen.Click
        Me.Close()
    End Sub

    Private Sub btn_drucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_drucken.Click
        Dim Total As Integer = 0
        Dim Total2 As Integer = 0
        ' The relative path puts the file in the process's current directory, and each print
        ' overwrites it.
        Using sw As New StreamWriter("finddoublefile.txt")
            ' Lines end with a lone carriage return, which ReadLine treats as a line break, so
            ' each Write becomes one printed line.
            sw.Write("Find double file - Version 1.0" & vbCr)
            sw.Write("--" & vbCr)
            sw.Write("Gewähltes Verzeichnis: " & frm_main.txt_pfad.Text & vbCr)
            ' The three checks are independent Ifs, selecting tree branch 0, 1 or 2 respectively.
            If rad_1.Checked = True Then
                sw.Write("Ausdruck: Name, Größe und Datum gleich" & vbCr)
                sw.Write("--" & vbCr)
                sw.Write(" " & vbCr)
                For Total = 0 To frm_main.txt_liste.Nodes(0).Nodes.Count - 1
                    sw.Write(frm_main.txt_liste.Nodes(0).Nodes(Total).Text & vbCr)
                    For Total2 = 0 To frm_main.txt_liste.Nodes(0).Nodes(Total).Nodes.Count - 1
                        sw.Write("   --> " & frm_main.txt_liste.Nodes(0).Nodes(Total).Nodes(Total2).Text & vbCr)
                    Next Total2
                    sw.Write(ControlChars.Cr)
                Next Total
            End If
            If rad_2.Checked = True Then
                sw.Write("Ausdruck: Name und Größe gleich" & vbCr)
                sw.Write("--" & vbCr)
                sw.Write(" " & vbCr)
                For Total = 0 To frm_main.txt_liste.Nodes(1).Nodes.Count - 1
                    sw.Write(frm_main.txt_liste.Nodes(1).Nodes(Total).Text & vbCr)
                    For Total2 = 0 To frm_main.txt_liste.Nodes(1).Nodes(Total).Nodes.Count - 1
                        sw.Write("   --> " & frm_main.txt_liste.Nodes(1).Nodes(Total).Nodes(Total2).Text & vbCr)
                        ' Branches 1 and 2 also write the first child of each entry, indented
                        ' further, so every entry node there must have at least one child.
                        sw.Write("          " & frm_main.txt_liste.Nodes(1).Nodes(Total).Nodes(Total2).Nodes(0).Text & vbCr)
                    Next Total2
                    sw.Write(ControlChars.Cr)
                Next Total
            End If
            If rad_3.Checked = True Then
                sw.Write("Ausdruck: Name gleich" & vbCr)
                sw.Write("--" & vbCr)
                sw.Write(" " & vbCr)
                For Total = 0 To frm_main.txt_liste.Nodes(2).Nodes.Count - 1
                    sw.Write(frm_main.txt_liste.Nodes(2).Nodes(Total).Text & vbCr)
                    For Total2 = 0 To frm_main.txt_liste.Nodes(2).Nodes(Total).Nodes.Count - 1
                        sw.Write("   --> " & frm_main.txt_liste.Nodes(2).Nodes(Total).Nodes(Total2).Text & vbCr)
                        sw.Write("          " & frm_main.txt_liste.Nodes(2).Nodes(Total).Nodes(Total2).Nodes(0).Text & vbCr)
                    Next Total2
                    sw.Write(ControlChars.Cr)
                Next Total
            End If
            sw.Close()
        End Using
        ' Any exception while opening or printing is shown in a message box, and the form closes
        ' either way.
        Try
            streamToPrint = New StreamReader("finddoublefile.txt")
            Try
                ' Create the printer font.
                printFont = New Font("Arial", 8)
                Dim pd As New PrintDocument()
                AddHandler pd.PrintPage, AddressOf Me.pd_PrintPage
                pd.Print()
            Finally
                ' Print returns only after all pages are raised, so closing the reader and
                ' disposing the font here cannot cut a page short.
                streamToPrint.Close()
                printFont.Dispose()
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    Private streamToPrint As StreamReader
    Private printFont As Font

    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim topMargin As Single = ev.MarginBounds.Top
        Dim line As String = Nothing

        ' Calculate the number of lines per page.
        linesPerPage = ev.MarginBounds.Height / _
           printFont.GetHeight(ev.Graphics)

        ' Print each line of the file.
        While count < linesPerPage
            line = streamToPrint.ReadLine()
            If line Is Nothing Then
                Exit While
            End If
            ' Each line sits one font height below the previous one, starting at the top margin.
            yPos = topMargin + (count * _
               printFont.GetHeight(ev.Graphics))
            ev.Graphics.DrawString(line, printFont, _
               System.Drawing.Brushes.Black, leftMargin, _
               yPos, New StringFormat())
            count += 1
        End While

        ' If more lines exist, print another page.
        If (line IsNot Nothing) Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If
    End Sub
End Class
