Public Class StartTests

    ' The program's start makes frm_main's default instance its main form, which opens
    ' with the four categories, "Idle" and a disabled Drucken.
    <Fact>
    Public Sub StartOpensMainFormWithFourCategories()
        Try
            Dim app As New Global.finddoublefile.My.MyApplication()
            app.GetType().GetMethod("OnCreateMainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app, Nothing)
            Dim mainForm = GetType(Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(app)
            Assert.Same(Main(), mainForm)

            Main().Show()
            Assert.Equal("Find double file - Version 1.0", Main().Text)
            Assert.Equal({"Doppelte Dateien (Name, Größe, Datum gleich)", "Doppelte Dateien (Name, Größe gleich)", "Doppelte Dateien (Name gleich)", "Doppelte Dateien (Größe, Datum gleich)"},
                         Main().txt_liste.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
            Assert.Equal("Idle", Main().sts_vorgang.Text.Trim())
            Assert.False(Main().btn_drucken.Enabled)
        Finally
            CloseForms()
        End Try
    End Sub

    ' Schliessen closes the main form, which ends the program.
    <Fact>
    Public Sub SchliessenClosesMainForm()
        Try
            Dim form = Main()
            form.Show()
            form.btn_schliessen.PerformClick()
            Assert.True(form.IsDisposed)
        Finally
            CloseForms()
        End Try
    End Sub
End Class
