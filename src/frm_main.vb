' Finds duplicate files below a chosen folder and shows them in a tree of four categories. The
' start handler walks the folder recursively and writes one row per file into tbl_dateien through
' dbc_main. It then reads every row back and, for each row, uses a second connection, dbc_main2,
' to count the rows that share its name; its name and size; its name, size and date; or its size
' and date. Each set with more than one member becomes a group under the matching root node, and
' finde or node keys keep a group from being added twice. The four root nodes must exist in a
' fixed order before a search, because their indices select the category.
Imports System.Data.OleDb

Public Class frm_main
    Private Sub btn_schliessen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_schliessen.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Creates the four category roots. Their order fixes the indices 0 to 3 that btn_starten_Click
    ''' and finde use to reach each category.
    ''' </summary>
    Private Sub frm_main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txt_liste.Nodes.Add("Doppelte Dateien (Name, Größe, Datum gleich)")
        txt_liste.Nodes.Add("Doppelte Dateien (Name, Größe gleich)")
        txt_liste.Nodes.Add("Doppelte Dateien (Name gleich)")
        txt_liste.Nodes.Add("Doppelte Dateien (Größe, Datum gleich)")

        sts_vorgang.Text = "Idle         "
        sts_main.Refresh()

    End Sub

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        Dim fs As New FileSearcher("*.*")
        Dim datei As System.IO.FileInfo
        Dim id As Integer = 1
        Dim id1 As Integer = 0
        Dim id2 As Integer = 0
        Dim id3 As Integer = 0
        Dim id4 As Integer = 0

        Dim r1 As System.Object
        Dim r2 As System.Object
        Dim counter As Integer = 1
        Dim max As Integer = 0
        Dim path As String = ""


        sts_vorgang.Text = "Select path  "
        ' Clears the previous result and rebuilds the same four roots in the same order as the
        ' load handler, so the indices stay valid.
        txt_liste.Nodes.Clear()
        txt_liste.Nodes.Add("Doppelte Dateien (Name, Größe, Datum gleich)")
        txt_liste.Nodes.Add("Doppelte Dateien (Name, Größe gleich)")
        txt_liste.Nodes.Add("Doppelte Dateien (Name gleich)")
        txt_liste.Nodes.Add("Doppelte Dateien (Größe, Datum gleich)")

        Dim objShell As Object
        objShell = CreateObject("Shell.Application")
        ' The shell gives back no folder when the dialog is cancelled; path then stays "".
        Dim objFolder As Object
        objFolder = objShell.BrowseForFolder( _
        0, "Wählen Sie einen Ordner aus!", _
        0)
        If objFolder IsNot Nothing Then path = objFolder.Self.Path
        txt_pfad.Text = path

        ' Nothing is scanned when the dialog was cancelled or returned an empty path.
        If Len(path) > 0 Then
            Me.Cursor = Cursors.WaitCursor

            If dbc_main.State = ConnectionState.Closed Then
                dbc_main.Open()
            End If

            sts_vorgang.Text = "Delete old entries"
            sts_main.Refresh()
            ' Empties the table so that only files from this run are grouped. The ids then restart
            ' at 1.
            Dim cmd1 As New OleDbCommand("delete from tbl_dateien", dbc_main)
            r1 = cmd1.ExecuteNonQuery

            sts_vorgang.Text = "Reading files"
            sts_main.Refresh()
            ' Walks the chosen folder and all its subfolders, matching every file name.
            fs.Search(path, True)
            For Each datei In fs.Matches

                ' The id, size and time stamp are built into the SQL text, while path and name go
                ' through parameters. The stored datum is the date followed by hour, minute and
                ' second, and this same string is later compared in the date-based queries.
                cmd1 = New OleDbCommand("insert into tbl_dateien (id,pfad,datei,groesse,datum) values (" & id & ",?,?," & datei.Length & ",'" & datei.LastWriteTime.Date & " " & datei.LastWriteTime.Hour & ":" & datei.LastWriteTime.Minute & ":" & datei.LastWriteTime.Second & "')", dbc_main)
                ' OleDb binds the ? placeholders by position, so the path parameter must be added
                ' before the name parameter.
                cmd1.Parameters.AddWithValue("@pfad", datei.Directory.FullName)
                cmd1.Parameters.AddWithValue("@datei", datei.Name)
                r1 = cmd1.ExecuteNonQuery()
                id = id + 1
            Next

            '+++ nun alle Einträge laden
            cmd1 = New OleDbCommand("select count (*) from tbl_dateien", dbc_main)
            r1 = cmd1.ExecuteScalar()
            ' max is the row count and serves as the divisor for the progress bar.
            max = r1
            sts_vorgang.Text = max & " files found - building result"
            sts_prozent.Visible = True
            sts_main.Refresh()

            cmd1 = New OleDbCommand("select * from tbl_dateien order by pfad", dbc_main)
            ' This reader keeps dbc_main busy until the loop ends, so every lookup inside the loop
            ' goes through the second connection, dbc_main2.
            r1 = cmd1.ExecuteReader()
            Dim zaehler As Integer
            Dim zaehler2 As Integer


            id1 = 0
            id2 = 0
            id3 = 0
            id4 = 0

            While (r1.read())
                ' Progress is the share of rows already visited. For example, with 200 rows the
                ' 50th row sets 100 / 200 * 50 = 25.
                sts_prozent.Value = 100 / max * counter
                counter = counter + 1
                If dbc_main2.State = ConnectionState.Closed Then
                    dbc_main2.Open()
                End If

                ' Category 2, same name: first count the rows with this row's name. A group is
                ' built only if that count is more than one.
                Dim cmd2 As OleDbCommand = New OleDbCommand("select count(*) from tbl_dateien where datei=?", dbc_main2)
                cmd2.Parameters.AddWithValue("@datei", r1("datei"))
                r2 = cmd2.ExecuteScalar()

                If r2 > 1 Then
                    cmd2 = New OleDbCommand("SELECT * from tbl_dateien where datei=?" & " order by pfad", dbc_main2) 'nach dateiname suchen
                    cmd2.Parameters.AddWithValue("@datei", r1("datei"))
                    r2 = cmd2.ExecuteReader

                    zaehler = 0
                    zaehler2 = 0

                    While r2.read
                        ' A name already listed under root 2 came from an earlier outer row and is
                        ' skipped. Once this pass has added the group node, zaehler is above 0, so
                        ' every further row is added even though finde would now match. Example:
                        ' a.txt in C:\x and C:\y is grouped when the C:\x row is read and skipped
                        ' when the C:\y row is read.
                        If Not (finde(r2("datei"), 2)) Or zaehler > 0 Then
                            If zaehler = 0 Then
                                txt_liste.Nodes(2).Nodes.Add(r2("datei"))
                                zaehler = zaehler + 1
                            End If
                            ' Groups are only ever appended, and id1 rises once per new group, so
                            ' id1 is the index of the group just added. Each path node gets one
                            ' child showing date and size in kilobytes; for example, 2048 bytes
                            ' show as 2.00 kb.
                            txt_liste.Nodes(2).Nodes(id1).Nodes.Add(r2("pfad"))
                            txt_liste.Nodes(2).Nodes(id1).Nodes(zaehler2).Nodes.Add(r2("datum") & ", Größe: " & Format(r2("groesse") / 1024, "##,##0.00") & " kb")
                            zaehler2 = zaehler2 + 1
                        End If
                    End While
                    If zaehler > 0 Then
                        id1 = id1 + 1
                    End If
                    cmd2.Dispose()
                    ' Closing the connection also ends the reader. The connection is reopened
                    ' below for the next category.
                    dbc_main2.Close()
                End If

                cmd2.Dispose()
                If dbc_main2.State = ConnectionState.Closed Then
                    dbc_main2.Open()
                End If

                ' Category 1, same name and size: the size of the current outer row goes into the
                ' SQL as a number.
                cmd2 = New OleDbCommand("select count(*) from tbl_dateien where (datei=?" & " and groesse=" & r1("groesse") & ")", dbc_main2)
                cmd2.Parameters.AddWithValue("@datei", r1("datei"))
                r2 = cmd2.ExecuteScalar()
                If r2 > 1 Then 'wenn size exitiert mehrfach
                    cmd2 = New OleDbCommand("SELECT * from tbl_dateien where (datei=?" & " and groesse=" & r1("groesse") & ") order by pfad", dbc_main2) 'nach dateiname suchen
                    cmd2.Parameters.AddWithValue("@datei", r1("datei"))
                    r2 = cmd2.ExecuteReader

                    zaehler = 0
                    zaehler2 = 0

                    While r2.read
                        ' A group node is found by its key, name and size, since one name
                        ' can head several groups of different sizes.
                        If Not txt_liste.Nodes(1).Nodes.ContainsKey(r2("datei") & "|" & r2("groesse")) Or zaehler > 0 Then
                            If zaehler = 0 Then
                                ' The node key joins name and size with |, so that the ContainsKey
                                ' check above can find it. The visible text is only the name.
                                txt_liste.Nodes(1).Nodes.Add(r1("datei") & "|" & r1("groesse"), r1("datei"))
                                zaehler = zaehler + 1
                            End If
                            txt_liste.Nodes(1).Nodes(id2).Nodes.Add(r2("pfad"))
                            txt_liste.Nodes(1).Nodes(id2).Nodes(zaehler2).Nodes.Add(r2("datum") & ", Größe: " & Format(r2("groesse") / 1024, "##,##0.00") & " kb")
                            zaehler2 = zaehler2 + 1
                        End If
                    End While
                    If zaehler > 0 Then
                        id2 = id2 + 1
                    End If
                    cmd2.Dispose()
                End If

                cmd2.Dispose()
                dbc_main2.Close()

                If dbc_main2.State = ConnectionState.Closed Then
                    dbc_main2.Open()
                End If

                ' Category 0, same name, size and date, with the date compared as the stored text.
                cmd2 = New OleDbCommand("select count(*) from tbl_dateien where (datei=?" & " and groesse=" & r1("groesse") & " and datum='" & r1("datum") & "')", dbc_main2)
                cmd2.Parameters.AddWithValue("@datei", r1("datei"))
                r2 = cmd2.ExecuteScalar()
                If r2 > 1 Then 'wenn size exitiert mehrfach
                    cmd2 = New OleDbCommand("SELECT * from tbl_dateien where (datei=?" & " and groesse=" & r1("groesse") & " and datum='" & r1("datum") & "') order by pfad", dbc_main2) 'nach dateiname suchen
                    cmd2.Parameters.AddWithValue("@datei", r1("datei"))
                    r2 = cmd2.ExecuteReader

                    zaehler = 0
                    zaehler2 = 0

                    While r2.read
                        ' Found by its key, name, size and date, as in category 1.
                        If Not txt_liste.Nodes(0).Nodes.ContainsKey(r2("datei") & "|" & r2("groesse") & "|" & r2("datum")) Or zaehler > 0 Then
                            If zaehler = 0 Then
                                ' The key adds the date to name and size, matching the ContainsKey
                                ' check above.
                                txt_liste.Nodes(0).Nodes.Add(r1("datei") & "|" & r1("groesse") & "|" & r1("datum"), r1("datei"))
                                zaehler = zaehler + 1
                            End If
                            txt_liste.Nodes(0).Nodes(id3).Nodes.Add(r2("pfad"))
                            txt_liste.Nodes(0).Nodes(id3).Nodes(zaehler2).Nodes.Add(r2("datum") & ", Größe: " & Format(r2("groesse") / 1024, "##,##0.00") & " kb")
                            zaehler2 = zaehler2 + 1
                        End If
                    End While
                    If zaehler > 0 Then
                        id3 = id3 + 1
                    End If
                    cmd2.Dispose()
                End If
                cmd2.Dispose()
                dbc_main2.Close()

                If dbc_main2.State = ConnectionState.Closed Then
                    dbc_main2.Open()
                End If

                ' Category 3, same size and date regardless of name. This query takes no
                ' parameters.
                cmd2 = New OleDbCommand("select count(*) from tbl_dateien where groesse=" & r1("groesse") & " and datum='" & r1("datum") & "'", dbc_main2)
                r2 = cmd2.ExecuteScalar()
                If r2 > 1 Then 'wenn size exitiert mehrfach
                    cmd2 = New OleDbCommand("SELECT * from tbl_dateien where groesse=" & r1("groesse") & " and datum='" & r1("datum") & "'", dbc_main2)
                    r2 = cmd2.ExecuteReader

                    zaehler = 0

                    While r2.read
                        ' Groups here have no key, so finde compares the visible text. That text
                        ' is built from date and size in kilobytes exactly as when the node is
                        ' added below.
                        If Not (finde(r1("datum") & ", " & Format(r2("groesse") / 1024, "##,##0.00") & " kb", 3)) Or zaehler > 0 Then
                            If zaehler = 0 Then
                                txt_liste.Nodes(3).Nodes.Add(r1("datum") & ", " & Format(r2("groesse") / 1024, "##,##0.00") & " kb")
                                zaehler = zaehler + 1
                            End If
                            ' Members are listed as full path plus file name, since names can
                            ' differ within this group.
                            txt_liste.Nodes(3).Nodes(id4).Nodes.Add(r2("pfad") & "\" & r2("datei"))
                        End If
                    End While
                    If zaehler > 0 Then
                        id4 = id4 + 1
                    End If
                    cmd2.Dispose()
                End If
                cmd2.Dispose()
                dbc_main2.Close()

            End While

            sts_vorgang.Text = "Idle"
            sts_prozent.Visible = False
            sts_main.Refresh()
            ' Enabled only after a search has run to its end.
            btn_drucken.Enabled = True
            Me.Cursor = Cursors.Arrow
        End If

        ' Also runs when no path was chosen, in which case the connection was never opened here.
        dbc_main.Close()
    End Sub

    ''' <summary>
    ''' Returns True if any direct child of root x has exactly the text zeile. It scans every child
    ''' without stopping early and returns False for a root with no children.
    ''' </summary>
    Function finde(ByVal zeile As String, ByVal x As Integer) As Boolean
        Dim zaehler As Integer = 0
        finde = False
        For zaehler = 0 To txt_liste.Nodes(x).Nodes.Count - 1
            If txt_liste.Nodes(x).Nodes(zaehler).Text = zeile Then
                finde = True
            End If
        Next
    End Function

    Private Sub btn_drucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_drucken.Click


        ' Shows the default instance of frm_drucken modelessly, so this handler returns at once.
        frm_drucken.Show()


    End Sub


End Class
