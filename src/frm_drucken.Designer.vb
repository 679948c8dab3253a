<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_drucken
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
        Me.btn_drucken = New System.Windows.Forms.Button
        Me.btn_abbrechen = New System.Windows.Forms.Button
        Me.rad_1 = New System.Windows.Forms.RadioButton
        Me.rad_2 = New System.Windows.Forms.RadioButton
        Me.rad_3 = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'btn_drucken
        '
        Me.btn_drucken.Location = New System.Drawing.Point(233, 22)
        Me.btn_drucken.Name = "btn_drucken"
        Me.btn_drucken.Size = New System.Drawing.Size(75, 23)
        Me.btn_drucken.TabIndex = 0
        Me.btn_drucken.Text = "Drucken"
        Me.btn_drucken.UseVisualStyleBackColor = True
        '
        'btn_abbrechen
        '
        Me.btn_abbrechen.Location = New System.Drawing.Point(233, 51)
        Me.btn_abbrechen.Name = "btn_abbrechen"
        Me.btn_abbrechen.Size = New System.Drawing.Size(75, 23)
        Me.btn_abbrechen.TabIndex = 1
        Me.btn_abbrechen.Text = "Abbrechen"
        Me.btn_abbrechen.UseVisualStyleBackColor = True
        '
        'rad_1
        '
        Me.rad_1.AutoSize = True
        Me.rad_1.Checked = True
        Me.rad_1.Location = New System.Drawing.Point(12, 11)
        Me.rad_1.Name = "rad_1"
        Me.rad_1.Size = New System.Drawing.Size(174, 17)
        Me.rad_1.TabIndex = 2
        Me.rad_1.TabStop = True
        Me.rad_1.Text = "Name, Größe und Datum gleich"
        Me.rad_1.UseVisualStyleBackColor = True
        '
        'rad_2
        '
        Me.rad_2.AutoSize = True
        Me.rad_2.Location = New System.Drawing.Point(12, 34)
        Me.rad_2.Name = "rad_2"
        Me.rad_2.Size = New System.Drawing.Size(137, 17)
        Me.rad_2.TabIndex = 3
        Me.rad_2.TabStop = True
        Me.rad_2.Text = "Name und Größe gleich"
        Me.rad_2.UseVisualStyleBackColor = True
        '
        'rad_3
        '
        Me.rad_3.AutoSize = True
        Me.rad_3.Location = New System.Drawing.Point(12, 57)
        Me.rad_3.Name = "rad_3"
        Me.rad_3.Size = New System.Drawing.Size(84, 17)
        Me.rad_3.TabIndex = 4
        Me.rad_3.TabStop = True
        Me.rad_3.Text = "Name gleich"
        Me.rad_3.UseVisualStyleBackColor = True
        '
        'frm_drucken
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 84)
        Me.Controls.Add(Me.rad_3)
        Me.Controls.Add(Me.rad_2)
        Me.Controls.Add(Me.rad_1)
        Me.Controls.Add(Me.btn_abbrechen)
        Me.Controls.Add(Me.btn_drucken)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_drucken"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Drucken"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_drucken As System.Windows.Forms.Button
    Friend WithEvents btn_abbrechen As System.Windows.Forms.Button
    Friend WithEvents rad_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rad_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rad_3 As System.Windows.Forms.RadioButton
End Class
