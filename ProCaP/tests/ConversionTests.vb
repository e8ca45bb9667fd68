''' <summary>
''' The jobs that need no programmer: converting MIDI files, the optional notes, the
''' pre-processing, the emulator files, saving back as MIDI, the demo, the about box, Alt+R; then
''' the rules they rest on.
''' </summary>
Public Class ConversionTests
    ''' <summary>
    ''' Builds the runs of empty slots in an expected card line.
    ''' </summary>
    Private Shared Function Zeros(ByVal n As Integer) As String
        Return New String("0"c, n)
    End Function

    ''' <summary>
    ''' Uses the program's own Val2StrBin, so the expected delay fields have the same bit order and
    ''' width as the converted lines; Bin(400, 11) is 400 on 11 bits.
    ''' </summary>
    Private Shared Function Bin(ByVal valeur As Integer, ByVal nb_bits As Integer) As String
        Return ProCaP.inpout.Val2StrBin(valeur, nb_bits)
    End Function

    ''' <summary>Converts the files through Fichier > Ouvrir fichier Midi, as a user would.</summary>
    Private Shared Sub Ouvrir(ByVal f As ProCaP.Form1, ByVal ParamArray fichiers As String())
        ' The file names are queued for OpenFileDialog1 before the menu click, so the dialog
        ' returns them without user input.
        RepondreFichier(f.OpenFileDialog1, fichiers)
        f.Ouvre_midi.PerformClick()
    End Sub

    ''' <summary>
    ''' Liste_tran holds one string of 0s and 1s per card line; the tests compare these strings.
    ''' </summary>
    Private Shared Function Lignes(ByVal f As ProCaP.Form1) As String()
        Return f.Liste_tran.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub Un_fichier_midi_devient_les_lignes_29_notes_de_la_carte()
        Executer(Sub(f)
                     ' With 480 ticks becoming 120 steps, C (60) is slot 5 of the 29-note table
                     ' and D (62) slot 6. With slots written from 28 down to 0, slot 5 is the 24th
                     ' slot character (23 zeros before it) and slot 6 the 23rd.
                     Ouvrir(f, EcrireMidi("deux.mid", deux_notes))
                     ' 11 bits of delay (the start delay 100 / 0.25 first), then slots 28 down to 0.
                     Assert.Equal(New String() {
                         Bin(400, 11) & Zeros(23) & "1" & Zeros(5),
                         Bin(120, 11) & Zeros(29),
                         Bin(120, 11) & Zeros(22) & "1" & Zeros(6),
                         Bin(120, 11) & Zeros(29)}, Lignes(f))
                     Assert.Equal("deux.mid", f.Titre.Text)
                     Assert.Equal("1", f.Text1.Text)
                     Assert.Contains("Taille requise :  30 octets", f.service_message.Text)
                     Assert.True(f.Sauve_midi.Enabled)
                     ' The conversion log is kept in the documents folder under ProCaP II and is
                     ' checked for the file name and the number of note pairs kept.
                     Dim log As String = File.ReadAllText(Path.Combine(ProCaP.inpout.mesdoc_dir, "ProCaP II", "ProCaP.log"))
                     Assert.Contains("Traitement de : " & Fichier("deux.mid"), log)
                     Assert.Contains(" 2 couples d'événements note-ON/note-OFF retenus", log)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Les_notes_optionnelles_et_les_marques_servent_en_32_notes()
        Executer(Sub(f)
                     ' option32N opens Form2; its Valider copies note 61 into note30 and the
                     ' Check1 box into Check_marque, as the next asserts show.
                     f.option32N.PerformClick()
                     Dim options = ProCaP.Form2.DefInstance
                     options.Text1.Text = "61"
                     options.Text2.Text = "63"
                     options.Text3.Text = "0"
                     options.Check1.CheckState = CheckState.Checked
                     options.Valider.PerformClick()
                     Assert.Equal("61", f.note30.Text)
                     Assert.Equal(CheckState.Checked, f.Check_marque.CheckState)
                     ' With Option32 checked, entries 29 to 31 of numeros_midi_orgue become the
                     ' three optional notes, so the table has 32 slots.
                     f.Option32.CheckState = CheckState.Checked
                     Assert.Equal(New Integer() {61, 63, 0}, ProCaP.inpout.numeros_midi_orgue.Skip(29).Take(3).ToArray())
                     ' Note 61 is entry 29, so on the first line it is the third of the 32 slot
                     ' characters, written from 31 down to 0.
                     Ouvrir(f, EcrireMidi("trente.mid", New Integer() {0, 480, 1, 61, 100}))
                     ' A mark on the first line, then a one-byte delay: 0 and ticks, or 1 and 16 ticks.
                     Assert.Equal(New String() {"10011010" & "001" & Zeros(29), "0" & Bin(120, 7) & Zeros(32)}, Lignes(f))
                     ' A new window shows the saved notes and options again.
                     options.Text3.Text = "65"
                     ProCaP.Form2.DefInstance.Close()
                     ' DefInstance after Close gives a new window, which must show the validated
                     ' note 61 and the checked box, not the unvalidated 65.
                     Assert.Equal("61", ProCaP.Form2.DefInstance.Text1.Text)
                     Assert.Equal(CheckState.Checked, ProCaP.Form2.DefInstance.Check1.CheckState)
                     ProCaP.Form2.DefInstance.Check1.CheckState = CheckState.Unchecked
                     ProCaP.Form2.DefInstance.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Les_pre_traitements_separent_puis_alignent_les_notes()
        Executer(Sub(f)
                     ' traite_midi opens Form8: its Text1 is the separation in steps, copied to
                     ' separe_note, and its Text2 the alignment window.
                     f.traite_midi.PerformClick()
                     ProCaP.Form8.DefInstance.Text1.Text = "5"
                     ProCaP.Form8.DefInstance.Text2.Text = "3"
                     ProCaP.Form8.DefInstance.Valider.PerformClick()
                     Assert.Equal("5", f.separe_note.Text)
                     ' C repeated with no gap; D starts 2 steps after E: D is aligned on E.
                     Ouvrir(f, EcrireMidi("pre.mid", New Integer() {0, 480, 1, 60, 100}, New Integer() {480, 480, 1, 60, 100},
                                          New Integer() {1920, 480, 1, 64, 100}, New Integer() {1928, 480, 1, 62, 100}))
                     Dim log As String = File.ReadAllText(Path.Combine(ProCaP.inpout.mesdoc_dir, "ProCaP II", "ProCaP.log"))
                     Assert.Contains(" 1 séparation effectuée", log)
                     Assert.Contains(" 1 ré-alignement effectué", log)
                     Assert.Equal(New String() {
                         Bin(400, 11) & Zeros(23) & "1" & Zeros(5),
                         Bin(115, 11) & Zeros(29),
                         Bin(5, 11) & Zeros(23) & "1" & Zeros(5),
                         Bin(120, 11) & Zeros(29),
                         Bin(240, 11) & Zeros(21) & "11" & Zeros(6),
                         Bin(120, 11) & Zeros(22) & "1" & Zeros(6),
                         Bin(2, 11) & Zeros(29)}, Lignes(f))
                     ' Both pre-processing settings go back to 0 once the checks are done.
                     f.separe_note.Text = "0"
                     f.aligne_note.Text = "0"
                 End Sub)
    End Sub

    ''' <summary>
    ''' Builds a path inside the emulator files folder in the documents folder.
    ''' </summary>
    Private Shared Function Emulateur(ByVal nom As String) As String
        Return Path.Combine(ProCaP.inpout.mesdoc_dir, "ProCaP II", "Fichiers_emulateur", nom)
    End Function

    <Fact>
    Public Sub Les_fichiers_emulateur_vont_dans_un_repertoire_par_initiale()
        Executer(Sub(f)
                     ' The letter folders and the numbering file are removed first, so numbering
                     ' starts at F000 and the count for V is exactly the files of this test.
                     For Each initiale In {"V", "E"}
                         If Directory.Exists(Emulateur(initiale)) Then Directory.Delete(Emulateur(initiale), True)
                     Next
                     File.Delete(Emulateur("Numeros_fichiers.txt"))
                     ' The answer for Form3 is registered before the menu click opens it; choosing
                     ' Option_repertoires makes the files go into one folder per initial, which
                     ' checks RepSurSD.
                     RepondreFenetre(GetType(ProCaP.Form3), Sub(choix)
                                                                CType(choix, ProCaP.Form3).Option_repertoires.Checked = True
                                                                CType(choix, ProCaP.Form3).Valider.PerformClick()
                                                            End Sub)
                     f.gen_fich_emul.PerformClick()
                     Assert.True(f.RepSurSD.Checked)
                     ' fin collects the message boxes answered with OK; Assert.Single shows that
                     ' the batch of four files gives one message in all, not one per file.
                     Dim fin = RepondreMessage(DialogResult.OK)
                     Ouvrir(f, EcrireMidi("valse.mid", deux_notes), EcrireMidi("vive.mid", deux_notes), EcrireMidi("été.mid", deux_notes), EcrireMidi("2_valse.mid", deux_notes))
                     Assert.Single(fin)
                     ' An accented initial goes with its letter; a title with no initial letter has no folder.
                     Assert.True(File.Exists(Emulateur("E/F000.dat")))
                     ' The title in the message is cut to 10 characters: 2_valse.mid becomes
                     ' 2_valse.mi.
                     Assert.Contains("Pas de fichier émulateur pour 2_valse.mi : le titre doit commencer par une lettre", f.service_message.Text)
                     ' Liste_fichiers is sorted: valse.mid gets F000, vive.mid F001.
                     Assert.Equal("valse.mid ", Text.Encoding.ASCII.GetString(File.ReadAllBytes(Emulateur("V/F000.dat")), 40, 10))
                     Assert.Equal("vive.mid  ", Text.Encoding.ASCII.GetString(File.ReadAllBytes(Emulateur("V/F001.dat")), 40, 10))
                     ' Numeros_fichiers.txt has one line per letter from A: Asc("V") - 65 = 21, so
                     ' the 22nd line counts the 2 files under V.
                     Assert.Equal("2", File.ReadAllLines(Emulateur("Numeros_fichiers.txt"))(Asc("V") - 65))
                     Assert.Contains("V/F001.dat      vive.mid        vive.mid", File.ReadAllText(Emulateur("Table_titres.txt")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub Un_fichier_emulateur_a_la_racine_tient_la_zone_de_la_carte()
        Executer(Sub(f)
                     ' With no folder choice through Form3, the file is written at the root of the
                     ' emulator folder as F9999.dat.
                     f.gen_fich_emul.CheckState = CheckState.Checked
                     Ouvrir(f, EcrireMidi("deux.mid", deux_notes))
                     Dim dat As Byte() = File.ReadAllBytes(Emulateur("F9999.dat"))
                     ' The expected file is the 10 ASCII header characters, then each 40-character
                     ' line cut into 5 bytes at 0, 8, 16, 24 and 32, then 10 fixed bytes, then the
                     ' name padded to 10: 10 + 20 + 10 + 10 = 50 bytes for deux.mid.
                     Dim attendu As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("PPCaP00004"))
                     For Each ligne In Lignes(f)
                         For i As Integer = 0 To 32 Step 8
                             attendu.Add(CByte(ProCaP.inpout.StrBin2Val(ligne.Substring(i, 8))))
                         Next
                     Next
                     attendu.AddRange(New Byte() {&H50, &H50, 0, 0, 0, 0, 0, 0, 0, 0})
                     attendu.AddRange(Text.Encoding.ASCII.GetBytes("deux.mid  "))
                     Assert.Equal(attendu.ToArray(), dat)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Le_morceau_sauve_en_midi_se_relit_avec_les_memes_notes()
        Executer(Sub(f)
                     Ouvrir(f, EcrireMidi("deux.mid", deux_notes))
                     ' The lines before the save are kept, so they can be compared with the lines
                     ' of the saved file read back.
                     Dim avant = Lignes(f)
                     Dim sauve As String = Fichier("deux_PPCaP.mid")
                     File.Delete(sauve)
                     RepondreFichier(f.SaveFileDialog1, sauve)
                     f.Sauve_midi.PerformClick()
                     Assert.EndsWith("Sauvegarde midi terminée", f.service_message.Text)
                     ' A second save in the session gives the same bytes.
                     Dim encore As String = Fichier("encore.mid")
                     File.Delete(encore)
                     RepondreFichier(f.SaveFileDialog1, encore)
                     f.Sauve_midi.PerformClick()
                     ' Equal bytes show that the first save leaves nothing behind that changes the
                     ' second one.
                     Assert.Equal(File.ReadAllBytes(sauve), File.ReadAllBytes(encore))
                     Ouvrir(f, sauve)
                     Assert.Equal(avant, Lignes(f))
                 End Sub)
    End Sub

    <Fact>
    Public Sub En_32_notes_le_morceau_sauve_en_midi_garde_ses_temps()
        Executer(Sub(f)
                     f.Option32.CheckState = CheckState.Checked
                     ' C for 1.5 s; the same C on channel 2 gives two lines that change nothing, whose
                     ' 75 steps carry into the end's line of 16-step units (18 x 16).
                     Ouvrir(f, EcrireMidi("lent.mid", New Integer() {0, 1440, 1, 60, 100}, New Integer() {240, 60, 2, 60, 100}))
                     Assert.Equal("1" & Bin(18, 7) & Zeros(32), Lignes(f)(3))
                     Dim sauve As String = Fichier("lent_PPCaP.mid")
                     File.Delete(sauve)
                     RepondreFichier(f.SaveFileDialog1, sauve)
                     f.Sauve_midi.PerformClick()
                     ' Reading the save back merges the two lines that change nothing into the end
                     ' line, so only a start line and an end line remain; the start delay 400 is
                     ' 25 units of 16.
                     Ouvrir(f, sauve)
                     ' The end comes 75 + 288 steps after the start: 23 units of 16.
                     Assert.Equal(New String() {"1" & Bin(25, 7) & Zeros(26) & "1" & Zeros(5), "1" & Bin(23, 7) & Zeros(32)}, Lignes(f))
                 End Sub)
    End Sub

    <Fact>
    Public Sub Un_fichier_qui_n_est_pas_midi_est_refuse_et_le_suivant_se_convertit()
        ' Connecter_et_convertir needs a programmer on port 3; it is stopped in Finally, as this
        ' class has no Dispose.
        DemarrerProgrammateur(3)
        Try
            Executer(Sub(f)
                         Connecter_et_convertir(f)
                         ' seul keeps the lines of the first conversion, which must come back
                         ' unchanged after the two failed files.
                         Dim seul = Lignes(f)
                         Dim texte As String = Fichier("texte.mid")
                         File.WriteAllText(texte, "Ceci n'est pas un fichier midi")
                         Ouvrir(f, texte)
                         Assert.EndsWith("Midifile corrupt: header MThd not in file.", f.service_message.Text)
                         ' Three whole notes, then the end of the track cut off.
                         Dim trois As Byte() = File.ReadAllBytes(EcrireMidi("trois.mid", New Integer() {0, 480, 1, 62, 100}, New Integer() {960, 480, 1, 65, 100}, New Integer() {1920, 480, 1, 69, 100}))
                         Dim coupe As String = Fichier("coupe.mid")
                         ' Dropping the last 4 bytes removes the end of the track, so the reader
                         ' reaches the end of the file inside the track.
                         File.WriteAllBytes(coupe, trois.Take(trois.Length - 4).ToArray())
                         Ouvrir(f, coupe)
                         Assert.Contains("*** Midifile corrupt, unexpected EOF.", f.service_message.Text)
                         ' After a failed conversion, programming and saving as MIDI are both
                         ' switched off.
                         Assert.False(f.programmer.Enabled)
                         Assert.False(f.Sauve_midi.Enabled)
                         Ouvrir(f, EcrireMidi("deux.mid", deux_notes))
                         Assert.Equal(seul, Lignes(f))
                         Assert.Equal("deux.mid", f.Titre.Text)
                     End Sub)
        Finally
            ArreterProgrammateur()
        End Try
    End Sub

    <Fact>
    Public Sub Un_long_meta_evenement_est_saute_et_un_long_morceau_garde_sa_duree()
        Executer(Sub(f)
                     Ouvrir(f, EcrireMidi("deux.mid", deux_notes))
                     Dim attendu = Lignes(f)
                     ' The notes of deux.mid after a sequencer event of 128 bytes, whose length takes two bytes.
                     Dim notes As Byte() = {0, &H90, 60, 100, &H83, &H60, &H80, 60, 0, &H83, &H60, &H90, 62, 100, &H83, &H60, &H80, 62, 0, 0, &HFF, &H2F, 0}
                     ' &H81 &H00 is a variable-length number: 1 x 128 + 0 = 128, the length of the
                     ' 128 zero bytes that follow; the notes after the skipped event must give the
                     ' same lines as deux.mid.
                     Ouvrir(f, EcrirePiste("meta.mid", New Byte() {0, &HFF, &H7F, &H81, 0}.Concat(New Byte(127) {}).Concat(notes).ToArray()))
                     Assert.Equal(attendu, Lignes(f))
                     ' A note of two minutes (115200 ticks): the HEAD record gives the song 120000 ms.
                     ProCaP.MidiD.p_filein = EcrirePiste("long.mid", New Byte() {0, &H90, 60, 100, &H87, &H84, 0, &H80, 60, 0, 0, &HFF, &H2F, 0})
                     ' The converter is called directly on p_filein; Liste_tran is cleared first,
                     ' so Single sees only the HEAD record of this run.
                     f.Liste_tran.Items.Clear()
                     ProCaP.MidiD.PP_MidiD()
                     Assert.EndsWith(" 0120000", Lignes(f).Single(Function(l) l.StartsWith("HEAD")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub A_propos_et_Alt_R_donnent_la_version_et_la_duree_des_relais()
        Executer(Sub(f)
                     Ouvrir(f, EcrireMidi("deux.mid", deux_notes))
                     Dim messages = RepondreMessage(DialogResult.OK)
                     ' Alt+R gives one message box, answered OK, whose text is checked whole, line
                     ' end included.
                     AltTouche(f, Keys.R)
                     Assert.Equal("Durée d'action totale ramenée à 1 relais =  1 secondes" & vbCrLf, messages.Single())
                     f.Apropos1.PerformClick()
                     ' The about box shows the main window's title, which carries the version.
                     Assert.Equal(f.Text, ProCaP.My.Forms.Form7.Label1.Text)
                     ProCaP.My.Forms.Form7.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub En_42_notes_une_ligne_tient_45_notes()
        Executer(Sub(f)
                     ' In 42-note mode a line has 11 delay bits and 45 slots, written from 44 down
                     ' to 0.
                     f.mode42.CheckState = CheckState.Checked
                     Ouvrir(f, EcrireMidi("q.mid", New Integer() {0, 480, 1, 49, 100}, New Integer() {0, 480, 1, 60, 100}))
                     ' 49 is slot 0, 60 slot 21 (the 29-note scale from slot 16).
                     Assert.Equal(Bin(400, 11) & Zeros(23) & "1" & Zeros(20) & "1", Lignes(f)(0))
                     Assert.Contains("Taille requise :  24 octets", f.service_message.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Le_canal_10_seul_joue_les_percussions_en_42_notes()
        Executer(Sub(f)
                     ' An optional note left empty is no note.
                     f.note30.Text = ""
                     ' Try/Finally puts note30 back to 0 even if checking channel 10 throws.
                     Try
                         ' Midi_channel is indexed from 0, so index 9 is channel 10; checking it
                         ' also turns on the 42-note mode.
                         f.Midi_channel(9).CheckState = CheckState.Checked
                     Finally
                         f.note30.Text = "0"
                     End Try
                     ' With note30 empty, entry 13 of the table is 255.
                     Assert.Equal(255, ProCaP.inpout.numeros_midi_orgue(13))
                     Assert.Equal(CheckState.Checked, f.mode42.CheckState)
                     Ouvrir(f, EcrireMidi("tambour.mid", New Integer() {0, 480, 10, 36, 100}, New Integer() {0, 480, 1, 60, 100}))
                     ' With channel 10, the title shown starts with Pc.
                     Assert.StartsWith("Pc", f.Titre.Text)
                     ' Bass drum 36 is slot 17; the note on channel 1 is left out.
                     Assert.Equal(Bin(400, 11) & Zeros(27) & "1" & Zeros(17), Lignes(f)(0))
                 End Sub)
    End Sub

    <Fact>
    Public Sub Au_dela_de_2047_pas_des_lignes_de_bourrage_repetent_l_etat()
        Executer(Sub(f)
                     ' Ten seconds between the two notes: 2400 steps, 2047 then 353.
                     Ouvrir(f, EcrireMidi("loin.mid", New Integer() {0, 480, 1, 60, 100}, New Integer() {10080, 480, 1, 62, 100}))
                     Assert.Equal(New String() {
                         Bin(400, 11) & Zeros(23) & "1" & Zeros(5),
                         Bin(120, 11) & Zeros(29),
                         Bin(2047, 11) & Zeros(29),
                         Bin(353, 11) & Zeros(22) & "1" & Zeros(6),
                         Bin(120, 11) & Zeros(29)}, Lignes(f))
                     ' In 32 notes the one-byte delay holds 127 units of 16 at most: 2032, then 368.
                     f.Option32.CheckState = CheckState.Checked
                     ' The same file is read again in 32-note mode: 400 is 25 units of 16, the
                     ' note's 120 steps fit the 7-bit delay as is, and the 2400 steps are 127
                     ' units (2032) then 23 units (368); the notes move to slots 5 and 6 of 32.
                     Ouvrir(f, Fichier("loin.mid"))
                     Assert.Equal(New String() {
                         "1" & Bin(25, 7) & Zeros(26) & "1" & Zeros(5),
                         "0" & Bin(120, 7) & Zeros(32),
                         "1" & Bin(127, 7) & Zeros(32),
                         "1" & Bin(23, 7) & Zeros(25) & "1" & Zeros(6),
                         "0" & Bin(120, 7) & Zeros(32)}, Lignes(f))
                 End Sub)
    End Sub

    <Fact>
    Public Sub En_P_midi_les_evenements_sont_codes_en_lignes_de_7_octets()
        Executer(Sub(f)
                     ' P-midi turns on the 42-note mode by itself, as the next assert shows.
                     f.pseudoMidi.CheckState = CheckState.Checked
                     Assert.Equal(CheckState.Checked, f.mode42.CheckState)
                     Ouvrir(f, EcrireMidi("pm.mid", deux_notes))
                     ' Delay 400 in two bytes, channel byte (128 + velocity 100 to 16 + channel 0),
                     ' note + 128 for a start; then the end: one byte of delay, 128, the note.
                     Assert.Equal(Bin(3, 8) & "0" & Bin(16, 7) & Bin(224, 8) & Bin(60 + 128, 8) & Bin(120, 8) & Bin(128, 8) & Bin(60, 8), Lignes(f)(0))
                     Assert.Contains("Taille requise :  13 octets", f.service_message.Text)
                     ' Two saves give the same bytes and leave the card lines as they were.
                     Dim avant = Lignes(f)
                     Dim sauves As New List(Of Byte())
                     ' Both files are removed first, so each save writes a new file rather than
                     ' meeting an existing one.
                     For Each nom In {"pm_PPCaP_PM.mid", "encore_PM.mid"}
                         File.Delete(Fichier(nom))
                         RepondreFichier(f.SaveFileDialog1, Fichier(nom))
                         f.Sauve_midi.PerformClick()
                         sauves.Add(File.ReadAllBytes(Fichier(nom)))
                     Next
                     Assert.Equal(sauves(0), sauves(1))
                     Assert.Equal(avant, Lignes(f))
                     ' The track of channel 1 starts with its instrument, program 78 by default.
                     Assert.Contains("00-C0-4E", BitConverter.ToString(sauves(0)))
                 End Sub)
    End Sub
End Class
