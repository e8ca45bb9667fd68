''' <summary>
''' Asks how the emulator files are laid out on the SD card: one folder per initial of the title
''' (A to Z, numbered on from Numeros_fichiers.txt) or numbered files in the root. The choice is
''' Form1's RepSurSD.
''' </summary>
Friend Class Form3
    Inherits System.Windows.Forms.Form

    Private Sub Form3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Option_repertoires.Checked = Form1.DefInstance.RepSurSD.Checked
        Option_racine.Checked = Not Form1.DefInstance.RepSurSD.Checked
    End Sub

    Private Sub valider_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Valider.Click
        Form1.DefInstance.RepSurSD.Checked = Option_repertoires.Checked
        Form1.DefInstance.Sauve_params_reg()
        Me.Close()
    End Sub
End Class
