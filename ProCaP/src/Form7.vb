''' <summary>
''' About box: the program and its version, as the main window's title gives them.
''' </summary>
Friend Class Form7
    Inherits System.Windows.Forms.Form

    Private Sub Form7_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Label1.Text = Form1.DefInstance.Text
    End Sub

    Private Sub valider_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Valider.Click
        Me.Close()
    End Sub
End Class
