''' <summary>
''' Checks the start-up state read from procap.ini: the window title, the speed, step, start delay
''' and demo delay boxes, and the 29 MIDI note numbers of the default table. The second test appends
''' a "## 31" section with the notes 40 to 70 to procap.ini and opens a second Form1, which must
''' take those 31 notes and check Option32. Because numeros_midi_orgue is shared by every form, the
''' Finally block writes procap.ini back and calls Def_notes_base, so later tests see the 29-note
''' table again.
''' </summary>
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

    <Fact>
    Public Sub Les_notes_definies_dans_procap_ini_restent_celles_du_fichier()
        Executer(Sub(f)
                     Dim ini As String = Path.Combine(ProCaP.inpout.mesdoc_dir, "ProCaP II", "procap.ini")
                     Dim origine As String() = File.ReadAllLines(ini)
                     Dim notes As Integer() = Enumerable.Range(40, 31).ToArray()
                     File.WriteAllLines(ini, origine.Concat({"## 31"}).Concat(notes.Select(Function(n) CStr(n))))
                     Try
                         Using g As New ProCaP.Form1()
                             Assert.Equal(notes, ProCaP.inpout.numeros_midi_orgue.Take(31).ToArray())
                             Assert.Equal(CheckState.Checked, g.Option32.CheckState)
                         End Using
                     Finally
                         File.WriteAllLines(ini, origine)
                         f.Def_notes_base()
                     End Try
                 End Sub)
    End Sub
End Class
