Public Class DemarrageTests
    <Fact>
    Public Sub Le_programme_demarre_avec_procap_ini_et_la_table_29_notes()
        Executer(Sub(f)
                     Assert.StartsWith("Programmation de cartes à puces pour orgue de barbarie", f.Text)
                     Assert.Equal("60", f.vitesse.Text)
                     Assert.Equal("0.25", f.Pas_ech.Text)
                     Assert.Equal("100", f.Delai_init.Text)
                     Assert.Equal("10", f.Delai_init_demo.Text)
                     Assert.Equal(New Integer() {48, 50, 53, 55, 57, 60, 62, 64, 65, 66, 67, 68, 69, 70, 71, 72, 73, 74, 75, 76, 77, 78, 79, 80, 81, 82, 83, 84, 86},
                                  ProCaP.inpout.numeros_midi_orgue.Take(29).ToArray())
                 End Sub)
    End Sub
End Class
