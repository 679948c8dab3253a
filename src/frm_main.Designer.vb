<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_schliessen = New System.Windows.Forms.Button
        Me.btn_starten = New System.Windows.Forms.Button
        Me.btn_drucken = New System.Windows.Forms.Button
        Me.txt_liste = New System.Windows.Forms.TreeView
        Me.dbc_main = New System.Data.OleDb.OleDbConnection
        Me.sts_main = New System.Windows.Forms.StatusStrip
        Me.sts_vorgang = New System.Windows.Forms.ToolStripStatusLabel
        Me.sts_prozent = New System.Windows.Forms.ToolStripProgressBar
        Me.dbc_main2 = New System.Data.OleDb.OleDbConnection
        Me.txt_pfad = New System.Windows.Forms.TextBox
        Me.sts_main.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_schliessen
        '
        Me.btn_schliessen.Location = New System.Drawing.Point(563, 378)
        Me.btn_schliessen.Name = "btn_schliessen"
        Me.btn_schliessen.Size = New System.Drawing.Size(75, 23)
        Me.btn_schliessen.TabIndex = 0
        Me.btn_schliessen.Text = "Schliessen"
        Me.btn_schliessen.UseVisualStyleBackColor = True
        '
        'btn_starten
        '
        Me.btn_starten.Location = New System.Drawing.Point(477, 378)
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Size = New System.Drawing.Size(75, 23)
        Me.btn_starten.TabIndex = 0
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.UseVisualStyleBackColor = True
        '
        'btn_drucken
        '
        Me.btn_drucken.Enabled = False
        Me.btn_drucken.Location = New System.Drawing.Point(12, 378)
        Me.btn_drucken.Name = "btn_drucken"
        Me.btn_drucken.Size = New System.Drawing.Size(75, 23)
        Me.btn_drucken.TabIndex = 2
        Me.btn_drucken.Text = "Drucken"
        Me.btn_drucken.UseVisualStyleBackColor = True
        '
        'txt_liste
        '
        Me.txt_liste.Location = New System.Drawing.Point(12, 12)
        Me.txt_liste.Name = "txt_liste"
        Me.txt_liste.Size = New System.Drawing.Size(626, 351)
        Me.txt_liste.TabIndex = 3
        '
        'dbc_main
        '
        Me.dbc_main.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=finddoublefile.mdb"
        '
        'sts_main
        '
        Me.sts_main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sts_vorgang, Me.sts_prozent})
        Me.sts_main.Location = New System.Drawing.Point(0, 408)
        Me.sts_main.Name = "sts_main"
        Me.sts_main.Size = New System.Drawing.Size(650, 22)
        Me.sts_main.TabIndex = 4
        Me.sts_main.Text = "StatusStrip1"
        '
        'sts_vorgang
        '
        Me.sts_vorgang.Name = "sts_vorgang"
        Me.sts_vorgang.Size = New System.Drawing.Size(111, 17)
        Me.sts_vorgang.Text = "ToolStripStatusLabel1"
        '
        'sts_prozent
        '
        Me.sts_prozent.Name = "sts_prozent"
        Me.sts_prozent.Size = New System.Drawing.Size(100, 16)
        Me.sts_prozent.Visible = False
        '
        'dbc_main2
        '
        Me.dbc_main2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=finddoublefile.mdb"
        '
        'txt_pfad
        '
        Me.txt_pfad.Location = New System.Drawing.Point(263, 382)
        Me.txt_pfad.Name = "txt_pfad"
        Me.txt_pfad.Size = New System.Drawing.Size(100, 20)
        Me.txt_pfad.TabIndex = 5
        Me.txt_pfad.Visible = False
        '
        'frm_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 430)
        Me.Controls.Add(Me.txt_pfad)
        Me.Controls.Add(Me.sts_main)
        Me.Controls.Add(Me.txt_liste)
        Me.Controls.Add(Me.btn_drucken)
        Me.Controls.Add(Me.btn_starten)
        Me.Controls.Add(Me.btn_schliessen)
        Me.Name = "frm_main"
        Me.Text = "Find double file - Version 1.0"
        Me.sts_main.ResumeLayout(False)
        Me.sts_main.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_schliessen As System.Windows.Forms.Button
    Friend WithEvents btn_starten As System.Windows.Forms.Button
    Friend WithEvents btn_drucken As System.Windows.Forms.Button
    Friend WithEvents txt_liste As System.Windows.Forms.TreeView
    Friend WithEvents dbc_main As System.Data.OleDb.OleDbConnection
    Friend WithEvents sts_main As System.Windows.Forms.StatusStrip
    Friend WithEvents sts_vorgang As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sts_prozent As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents dbc_main2 As System.Data.OleDb.OleDbConnection
    Friend WithEvents txt_pfad As System.Windows.Forms.TextBox

End Class
