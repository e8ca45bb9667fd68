''' <summary>
''' The programmer: connecting on the port in `port`, losing it, trying again.
''' </summary>
Public Class ConnexionTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit calls Dispose after every test of this class, so the programmer started by a test is
    ''' stopped even when one of its assertions fails.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ArreterProgrammateur()
    End Sub

    <Fact>
    Public Sub Le_programmateur_est_trouve_sur_son_port_et_pas_sur_un_autre()
        DemarrerProgrammateur(3)
        Executer(Sub(f)
                     f.Show()
                     Patienter(300)
                     ' Typing in the port box is enough to start a new connection attempt, so the
                     ' checks below run right after it; with no programmer on COM4 the port stays
                     ' closed, the light is red and the card buttons stay off.
                     f.port.Text = "4"
                     Assert.False(f.SComm1.PortOpen)
                     Assert.Equal(Drawing.Color.Red, f.voyant_cx.BackColor)
                     Assert.False(f.Infos_carte.Enabled)
                     Assert.EndsWith("Aucun programmateur ne répond sur le port COM4", f.service_message.Text)
                     f.port.Text = "3"
                     Assert.True(f.SComm1.PortOpen)
                     Assert.Equal(Drawing.Color.LawnGreen, f.voyant_cx.BackColor)
                     Assert.True(f.Infos_carte.Enabled)
                     Assert.True(f.fenetre_params.Enabled)
                     ' "Port COM" tries again.
                     f.SComm1.PortOpen = False
                     Cliquer(f.Label2)
                     Assert.True(f.SComm1.PortOpen)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Le_programmateur_debranche_met_le_programme_hors_ligne()
        DemarrerProgrammateur(3)
        Executer(Sub(f)
                     f.port.Text = "3"
                     f.connexion()
                     Assert.True(f.SComm1.PortOpen)
                     ArreterProgrammateur()
                     ' The one-second wait gives the program time to notice the lost programmer on
                     ' its own, with no user action.
                     Patienter(1000)
                     Assert.False(f.SComm1.PortOpen)
                     Assert.Equal(Drawing.Color.Red, f.voyant_cx.BackColor)
                     Assert.False(f.Tester_carte.Enabled)
                     Assert.False(f.fenetre_params.Enabled)
                     Assert.EndsWith("Programmateur déconnecté", f.service_message.Text)
                 End Sub)
    End Sub
End Class
