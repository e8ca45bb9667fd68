''' <summary>
''' The operations on the card, against the programmer stand-in and small cards.
''' </summary>
Public Class CarteTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ArreterProgrammateur()
    End Sub

    Private Shared Function Carte() As Byte()
        ' The file is reread on each call, so it shows the card as the programmer script left it
        ' after the last operation.
        Return File.ReadAllBytes(Fichier("carte3.bin"))
    End Function

    ''' <summary>The bytes of the four lines of deux.mid, after the given start delay.</summary>
    Private Shared Function Lignes_deux_notes(ByVal delai As Integer) As Byte()
        ' Four lines of 40 bits, each an 11-bit step count followed by 29 slot bits. C comes on
        ' after delai steps, everything goes off 120 steps later, D comes on after 120 more, and
        ' all is off after a last 120. Val2StrBin(120, 11) is "00001111000".
        Dim bits As String = ProCaP.inpout.Val2StrBin(delai, 11) & New String("0"c, 23) & "1" & New String("0"c, 5) &
                             ProCaP.inpout.Val2StrBin(120, 11) & New String("0"c, 29) &
                             ProCaP.inpout.Val2StrBin(120, 11) & New String("0"c, 22) & "1" & New String("0"c, 6) &
                             ProCaP.inpout.Val2StrBin(120, 11) & New String("0"c, 29)
        ' The 160 characters are cut into 20 groups of eight, each read most significant bit
        ' first, so a start delay of 400 ("00110010000") begins with byte 50.
        Return Enumerable.Range(0, 20).Select(Function(i) CByte(ProCaP.inpout.StrBin2Val(bits.Substring(i * 8, 8)))).ToArray()
    End Function

    ''' <summary>The zone that write_file_emul and programmer give deux.mid.</summary>
    Private Shared Function Zone_deux_notes() As Byte()
        ' The zone is 50 bytes: a 10-character header whose last five digits are the line count,
        ' the 20 line bytes, 10 fixed bytes, then the title padded to 10 characters.
        Dim zone As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("PPCaP00004"))
        zone.AddRange(Lignes_deux_notes(400))
        zone.AddRange(New Byte() {&H50, &H50, 0, 0, 0, 0, 0, 0, 0, 0})
        zone.AddRange(Text.Encoding.ASCII.GetBytes("deux.mid  "))
        Return zone.ToArray()
    End Function

    <Fact>
    Public Sub Programmer_ecrit_le_morceau_dans_la_zone_choisie()
        ' A 1024-byte card is split into two zones of 512, so zone B begins at byte 512 and zone A
        ' must stay all 255.
        DemarrerProgrammateur(3, 1024)
        Executer(Sub(f)
                     Connecter_et_convertir(f)
                     f.choixb.CheckState = CheckState.Checked
                     f.programmer.PerformClick()
                     Assert.EndsWith("Programmation terminée", f.service_message.Text)
                     Assert.Equal(Zone_deux_notes(), Carte().Skip(512).Take(50).ToArray())
                     Assert.True(Carte().Take(512).All(Function(o) o = 255))
                 End Sub)
    End Sub

    <Fact>
    Public Sub Sans_carte_programmer_attend_qu_on_en_insere_une()
        DemarrerProgrammateur(3)
        Executer(Sub(f)
                     Connecter_et_convertir(f)
                     ' Both this timer and the click run on the windows' thread, so it can only
                     ' fire, and create the card file after 1.5 s, while the click's wait lets the
                     ' message loop run.
                     Dim insertion As New System.Windows.Forms.Timer With {.Interval = 1500}
                     AddHandler insertion.Tick, Sub()
                                                    insertion.Stop()
                                                    InsererCarte(1024)
                                                End Sub
                     insertion.Start()
                     f.programmer.PerformClick()
                     Assert.Contains("Insérer une carte", f.service_message.Text)
                     Assert.EndsWith("Programmation terminée", f.service_message.Text)
                     ' Executer ticks choixa, so the tune goes to zone A at the start of the card.
                     Assert.Equal(Zone_deux_notes(), Carte().Take(50).ToArray())
                 End Sub)
    End Sub

    <Fact>
    Public Sub Un_morceau_trop_long_pour_la_zone_n_est_pas_ecrit()
        ' A 64-byte card gives 32-byte zones, too small for the 50-byte zone of deux.mid, so
        ' nothing is written.
        DemarrerProgrammateur(3, 64)
        Executer(Sub(f)
                     Connecter_et_convertir(f)
                     f.programmer.PerformClick()
                     Assert.EndsWith("Morceau trop long : 50 octets pour 32 disponibles", f.service_message.Text)
                     Assert.True(Carte().All(Function(o) o = 255))
                 End Sub)
    End Sub

    <Fact>
    Public Sub Une_carte_copiee_se_programme_a_l_identique_et_se_sauve_en_midi()
        DemarrerProgrammateur(3, 1024)
        Executer(Sub(f)
                     Connecter_et_convertir(f)
                     f.programmer.PerformClick()
                     ' The programmed card and the converted lines are kept, to compare with what
                     ' the copy rebuilds.
                     Dim originale As Byte() = Carte()
                     Dim lignes As Object() = f.Liste_tran.Items.Cast(Of Object)().ToArray()
                     f.Liste_tran.Items.Clear()
                     f.Titre.Text = ""
                     ' 42 notes, left ticked by an earlier conversion, are not the copied layout.
                     f.mode42.CheckState = CheckState.Checked
                     ' Copier_carte reads zone A back; the title and line list must return, and
                     ' mode42 must be unticked again.
                     f.Copier_carte.PerformClick()
                     Assert.Equal("deux.mid", f.Titre.Text)
                     Assert.Equal(CheckState.Unchecked, f.mode42.CheckState)
                     Assert.Equal(lignes, f.Liste_tran.Items.Cast(Of Object)().ToArray())
                     ' A blank card programmed from the copied lines must match the original byte
                     ' for byte.
                     InsererCarte(1024)
                     f.programmer.PerformClick()
                     Assert.Equal(originale, Carte())
                     Dim sauve As String = Fichier("copie.mid")
                     ' The file is removed first, so the file read back is the one just saved.
                     File.Delete(sauve)
                     RepondreFichier(f.SaveFileDialog1, sauve)
                     f.Sauve_midi.PerformClick()
                     RepondreFichier(f.OpenFileDialog1, sauve)
                     f.Ouvre_midi.PerformClick()
                     ' Saving as MIDI and reopening must give the same lines again.
                     Assert.Equal(lignes, f.Liste_tran.Items.Cast(Of Object)().ToArray())
                 End Sub)
    End Sub

    <Fact>
    Public Sub Infos_montre_la_taille_les_titres_et_la_place_libre()
        DemarrerProgrammateur(3, 1024)
        Executer(Sub(f)
                     Connecter_et_convertir(f)
                     f.programmer.PerformClick()
                     f.Infos_carte.PerformClick()
                     Dim infos = ProCaP.Form4.DefInstance
                     ' With only zone A used, half of the 1024 bytes are still free.
                     Assert.Equal("Taille de la carte : 1024 octets", infos.Taille_carte.Text)
                     Assert.Equal("deux.mid  ", infos.titredeA.Text)
                     Assert.Equal("(vide)", infos.titredeB.Text)
                     Assert.False(infos.LabelA42.Visible)
                     Assert.Equal("Place libre : 512 octets", infos.Reste.Text)
                     infos.Close()
                     ' The same tune in 42 notes in zone B.
                     f.mode42.CheckState = CheckState.Checked
                     f.choixb.CheckState = CheckState.Checked
                     f.programmer.PerformClick()
                     f.programmer.PerformClick()
                     f.Infos_carte.PerformClick()
                     infos = ProCaP.Form4.DefInstance
                     Assert.True(infos.LabelB42.Visible)
                     Assert.Equal("B(42) : deux.mid  ", infos.LabelB42.Text)
                     ' With both zones used, no space is free.
                     Assert.Equal("La carte est complète", infos.Reste.Text)
                     infos.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Effacer_met_toute_la_carte_a_FF_apres_confirmation()
        DemarrerProgrammateur(3)
        ' A 256-byte card of zeros, so the erase visibly changes every byte.
        InsererCarte(256, 0)
        Executer(Sub(f)
                     f.port.Text = "3"
                     f.connexion()
                     ' The answer is armed before the click, because the confirmation box is modal
                     ' and the click returns only once it is answered; Single checks that exactly
                     ' one box appeared.
                     Dim questions = RepondreMessage(DialogResult.Yes)
                     f.Effacer_carte.PerformClick()
                     Assert.Equal("Toute la carte sera effacée. Continuer ?", questions.Single())
                     Assert.EndsWith("Carte effacée", f.service_message.Text)
                     Assert.True(Carte().All(Function(o) o = 255))
                 End Sub)
    End Sub

    <Fact>
    Public Sub Tester_dit_si_la_carte_est_bonne_ou_defectueuse()
        DemarrerProgrammateur(3, 256)
        Executer(Sub(f)
                     f.port.Text = "3"
                     f.connexion()
                     f.Tester_carte.PerformClick()
                     Assert.EndsWith("Carte bonne", f.service_message.Text)
                     ' Testing leaves every byte at AA.
                     Assert.True(Carte().All(Function(o) o = &HAA))
                     ' A read-only card file makes the script refuse the write; its reason follows
                     ' "Carte défectueuse : ".
                     File.SetAttributes(Fichier("carte3.bin"), FileAttributes.ReadOnly)
                     f.Tester_carte.PerformClick()
                     Assert.EndsWith("Carte défectueuse : Ecriture refusée : carte défectueuse", f.service_message.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Alt_T_ecrit_le_titre_du_morceau_et_le_relit()
        DemarrerProgrammateur(3, 1024)
        Executer(Sub(f)
                     Connecter_et_convertir(f)
                     f.programmer.PerformClick()
                     ' "Valse" is padded to 10 characters and lands at byte 40 of zone A, after
                     ' the 10-byte header, the 20 line bytes and the 10 fixed bytes.
                     f.Titre.Text = "Valse"
                     AltTouche(f, Keys.T)
                     Assert.EndsWith("Modification du titre de A effectuée : Valse     ", f.service_message.Text)
                     Assert.Equal("Valse     ", Text.Encoding.ASCII.GetString(Carte(), 40, 10))
                     ' With the card taken out, no title is read.
                     File.Delete(Fichier("carte3.bin"))
                     AltTouche(f, Keys.T)
                     Assert.EndsWith("Modification du titre de A effectuée : ", f.service_message.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub La_demo_integree_va_dans_l_EEPROM_du_lecteur_dans_ses_890_octets()
        DemarrerProgrammateur(3)
        Executer(Sub(f)
                     f.port.Text = "3"
                     f.connexion()
                     f.Option32.CheckState = CheckState.Checked
                     ' Prog_demo unticks Option32; it is ticked again once the demo is programmed.
                     f.Prog_demo.PerformClick()
                     Assert.Equal(CheckState.Unchecked, f.Option32.CheckState)
                     ' 180 notes of 120 ticks, 240 ticks apart, give two 5-byte lines each, 1800
                     ' bytes in all, well over the 890 bytes of the EEPROM.
                     Dim longue(179)() As Integer
                     For i As Integer = 0 To 179
                         longue(i) = New Integer() {i * 240, 120, 1, 60, 100}
                     Next
                     RepondreFichier(f.OpenFileDialog1, EcrireMidi("longue.mid", longue))
                     f.Ouvre_midi.PerformClick()
                     Assert.Contains("Morceau trop long", f.service_message.Text)
                     Assert.False(f.programmer.Enabled)
                     RepondreFichier(f.OpenFileDialog1, EcrireMidi("demo.mid", deux_notes))
                     f.Ouvre_midi.PerformClick()
                     ' The four 5-byte lines of the two notes make 20 bytes.
                     Assert.EndsWith("Taille :  20 octets. Cliquer Programmer", f.service_message.Text)
                     f.programmer.PerformClick()
                     Assert.Contains("Démo intégrée programmée", f.service_message.Text)
                     ' The line count, then the lines with the demo's own start delay (10 / 0.25).
                     Dim eeprom As Byte() = File.ReadAllBytes(Fichier("eeprom3.bin"))
                     ' Five ASCII digits come first, then the lines from byte 5; the card zone
                     ' used a start delay of 400 where the demo uses 40.
                     Assert.Equal("00004", Text.Encoding.ASCII.GetString(eeprom, 0, 5))
                     Assert.Equal(Lignes_deux_notes(40), eeprom.Skip(5).Take(20).ToArray())
                     Assert.Equal(CheckState.Checked, f.Option32.CheckState)
                 End Sub)
    End Sub
End Class
