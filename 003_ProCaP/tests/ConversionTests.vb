''' <summary>
''' The jobs that need no programmer: converting MIDI files, the optional notes, the
''' pre-processing, the emulator files, saving back as MIDI, the demo, the about box, Alt+R.
''' </summary>
Public Class ConversionTests
    Private Shared Function Zeros(ByVal n As Integer) As String
        Return New String("0"c, n)
    End Function

    ''' <summary>Converts the files through Fichier > Ouvrir fichier Midi, as a user would.</summary>
    Private Shared Sub Ouvrir(ByVal f As ProCaP.Form1, ByVal ParamArray fichiers As String())
        RepondreFichier(f.OpenFileDialog1, fichiers)
        f.Ouvre_midi.PerformClick()
    End Sub

    Private Shared Function Lignes(ByVal f As ProCaP.Form1) As String()
        Return f.Liste_tran.Items.Cast(Of String)().ToArray()
    End Function

    ' Two notes of half a second (120 steps of 1/240 s at 60 mm/s and 0.25 mm): C (60), then D (62)
    ' half a second after its end.
    Private Shared ReadOnly deux_notes As Integer()() = {New Integer() {0, 480, 1, 60, 100}, New Integer() {960, 480, 1, 62, 100}}

    <Fact>
    Public Sub Un_fichier_midi_devient_les_lignes_29_notes_de_la_carte()
        Executer(Sub(f)
                     Ouvrir(f, EcrireMidi("deux.mid", deux_notes))
                     ' 11 bits of delay (the start delay 100 / 0.25 first), then slots 28 down to 0.
                     Assert.Equal(New String() {
                         ProCaP.inpout.Val2StrBin(400, 11) & Zeros(23) & "1" & Zeros(5),
                         ProCaP.inpout.Val2StrBin(120, 11) & Zeros(29),
                         ProCaP.inpout.Val2StrBin(120, 11) & Zeros(22) & "1" & Zeros(6),
                         ProCaP.inpout.Val2StrBin(120, 11) & Zeros(29)}, Lignes(f))
                     Assert.Equal("deux.mid", f.Titre.Text)
                     Assert.Equal("1", f.Text1.Text)
                     Assert.Contains("Taille requise :  30 octets", f.service_message.Text)
                     Assert.True(f.Sauve_midi.Enabled)
                     Dim log As String = File.ReadAllText(Path.Combine(ProCaP.inpout.mesdoc_dir, "ProCaP II", "ProCaP.log"))
                     Assert.Contains("Traitement de : " & Fichier("deux.mid"), log)
                     Assert.Contains(" 2 couples d'événements note-ON/note-OFF retenus", log)
                 End Sub)
    End Sub
End Class
