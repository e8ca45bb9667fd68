<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form3
    Inherits System.Windows.Forms.Form
    Friend WithEvents Option_repertoires As System.Windows.Forms.RadioButton
    Friend WithEvents Option_racine As System.Windows.Forms.RadioButton
    Friend WithEvents Valider As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Option_repertoires = New System.Windows.Forms.RadioButton
        Me.Option_racine = New System.Windows.Forms.RadioButton
        Me.Valider = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Option_repertoires.Location = New System.Drawing.Point(12, 12)
        Me.Option_repertoires.Size = New System.Drawing.Size(330, 20)
        Me.Option_repertoires.Text = "Un répertoire par initiale du titre (A à Z) sur la carte SD"
        Me.Option_racine.Location = New System.Drawing.Point(12, 38)
        Me.Option_racine.Size = New System.Drawing.Size(330, 20)
        Me.Option_racine.Text = "Fichiers numérotés à la racine de la carte SD"
        Me.Valider.Location = New System.Drawing.Point(352, 12)
        Me.Valider.Size = New System.Drawing.Size(49, 41)
        Me.Valider.Text = "OK"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(411, 68)
        Me.Controls.Add(Me.Option_repertoires)
        Me.Controls.Add(Me.Option_racine)
        Me.Controls.Add(Me.Valider)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form3"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Génération fichiers émulateur"
        Me.ResumeLayout(False)
    End Sub
End Class
