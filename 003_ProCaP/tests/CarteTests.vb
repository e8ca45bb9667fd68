''' <summary>
''' The operations on the card, against the programmer stand-in and small cards.
''' </summary>
Public Class CarteTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ArreterProgrammateur()
    End Sub

    Private Shared ReadOnly deux_notes As Integer()() = {New Integer() {0, 480, 1, 60, 100}, New Integer() {960, 480, 1, 62, 100}}

    Private Shared Function Carte() As Byte()
        Return File.ReadAllBytes(Fichier("carte3.bin"))
    End Function

    ''' <summary>Connects, then converts deux.mid (29 notes) through Fichier > Ouvrir fichier Midi.</summary>
    Private Shared Sub Connecter_et_convertir(ByVal f As ProCaP.Form1)
        f.port.Text = "3"
        f.connexion()
        RepondreFichier(f.OpenFileDialog1, EcrireMidi("deux.mid", deux_notes))
        f.Ouvre_midi.PerformClick()
    End Sub

    ''' <summary>The zone that write_file_emul and programmer give deux.mid.</summary>
    Private Shared Function Zone_deux_notes() As Byte()
        Dim bits As String = ProCaP.inpout.Val2StrBin(400, 11) & New String("0"c, 23) & "1" & New String("0"c, 5) &
                             ProCaP.inpout.Val2StrBin(120, 11) & New String("0"c, 29) &
                             ProCaP.inpout.Val2StrBin(120, 11) & New String("0"c, 22) & "1" & New String("0"c, 6) &
                             ProCaP.inpout.Val2StrBin(120, 11) & New String("0"c, 29)
        Dim zone As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("PPCaP00004"))
        For i As Integer = 0 To bits.Length - 1 Step 8
            zone.Add(CByte(ProCaP.inpout.StrBin2Val(bits.Substring(i, 8))))
        Next
        zone.AddRange(New Byte() {&H50, &H50, 0, 0, 0, 0, 0, 0, 0, 0})
        zone.AddRange(Text.Encoding.ASCII.GetBytes("deux.mid  "))
        Return zone.ToArray()
    End Function

    <Fact>
    Public Sub Programmer_ecrit_le_morceau_dans_la_zone_choisie()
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
                     Dim insertion As New System.Windows.Forms.Timer With {.Interval = 1500}
                     AddHandler insertion.Tick, Sub()
                                                    insertion.Stop()
                                                    InsererCarte(1024)
                                                End Sub
                     insertion.Start()
                     f.programmer.PerformClick()
                     Assert.Contains("Insérer une carte", f.service_message.Text)
                     Assert.EndsWith("Programmation terminée", f.service_message.Text)
                     Assert.Equal(Zone_deux_notes(), Carte().Take(50).ToArray())
                 End Sub)
    End Sub

    <Fact>
    Public Sub Un_morceau_trop_long_pour_la_zone_n_est_pas_ecrit()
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
                     Dim originale As Byte() = Carte()
                     f.Liste_tran.Items.Clear()
                     f.Titre.Text = ""
                     f.Copier_carte.PerformClick()
                     Assert.Equal("deux.mid", f.Titre.Text)
                     Assert.Equal(4, f.Liste_tran.Items.Count)
                     InsererCarte(1024)
                     f.programmer.PerformClick()
                     Assert.Equal(originale, Carte())
                     Dim sauve As String = Fichier("copie.mid")
                     RepondreFichier(f.SaveFileDialog1, sauve)
                     f.Sauve_midi.PerformClick()
                     Assert.True(File.Exists(sauve))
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
                     Assert.Equal("Taille de la carte : 1024 octets", infos.Taille_carte.Text)
                     Assert.Equal("deux.mid  ", infos.titredeA.Text)
                     Assert.Equal("(vide)", infos.titredeB.Text)
                     Assert.Equal("Place libre : 512 octets", infos.Reste.Text)
                     infos.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Effacer_met_toute_la_carte_a_FF_apres_confirmation()
        DemarrerProgrammateur(3)
        InsererCarte(256, 0)
        Executer(Sub(f)
                     f.port.Text = "3"
                     f.connexion()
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
                     Assert.True(Carte().All(Function(o) o = &HAA))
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
                     f.Titre.Text = "Valse"
                     AltTouche(f, Keys.T)
                     Assert.EndsWith("Modification du titre de A effectuée : Valse     ", f.service_message.Text)
                     Assert.Equal("Valse     ", Text.Encoding.ASCII.GetString(Carte(), 40, 10))
                 End Sub)
    End Sub
End Class
