''' <summary>
''' Outils > Programmation Atmega: avrdude flashes the firmware through the board's bootloader,
''' which the programmer stand-in answers.
''' </summary>
Public Class AtmegaTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ArreterProgrammateur()
    End Sub

    <Fact>
    Public Sub Uno_flashe_le_micrologiciel_du_lecteur_puis_reconnecte()
        DemarrerProgrammateur(3)
        Executer(Sub(f)
                     f.port.Text = "3"
                     f.connexion()
                     f.Prog_Uno.PerformClick()
                     Assert.Contains("Programmation de l'Atmega réussie", f.service_message.Text)
                     ' The programmer script's flash3.bin must now start with the byte pair FF CF
                     ' eight times over, 16 bytes in all.
                     Assert.Equal(Enumerable.Repeat(New Byte() {&HFF, &HCF}, 8).SelectMany(Function(b) b), File.ReadAllBytes(Fichier("flash3.bin")).Take(16))
                     ' The port is open again after flashing, so the program has reconnected by
                     ' itself.
                     Assert.True(f.SComm1.PortOpen)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Sans_carte_qui_reponde_la_programmation_echoue()
        DemarrerProgrammateur(3)
        ' Stopping the script straight after starting it clears its files but leaves nothing
        ' answering COM3.
        ArreterProgrammateur()
        Executer(Sub(f)
                     f.port.Text = "3"
                     f.Prog_ISP.PerformClick()
                     Assert.Contains("Echec de la programmation de l'Atmega : ", f.service_message.Text)
                 End Sub)
    End Sub
End Class
