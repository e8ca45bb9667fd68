Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ' Plan de l'EEPROM du lecteur (mémoire E, 1024 octets, FF quand elle est neuve) :
    '     0 -    4  nombre de lignes du morceau de démo (5 chiffres ASCII)
    '     5 -  894  lignes de la démo, 5 octets chacune (890 octets au plus)
    '   895 -  898  odomètre : secondes de lecture, 4 octets, poids fort en tête
    '   899         capteur de vitesse : 0 deux fronts (défaut), 1 première broche, 2 1/1, 3 1/n
    '   900         n - 1 pour le capteur en 1/n
    '   901         commandes émises : bit 0 relais, bit 1 midi, bit 2 mute (défaut 3 : relais et midi)
    '   902         note-filler 42 : 1 actif, 0 inactif (défaut)
    '   903         sortie midi : 0 D9 (défaut), 1 TX
    '   904         table des sorties : 0 défaut, 1 table 29-32, 2 table 42-45
    '   905         table des instruments : 0 défaut, 1 liste perso, 2 aucun
    '   906 -  950  ordre des sorties : sortie de chaque note, 45 octets
    '   951 -  966  instrument midi de chaque canal, 16 octets
    ' Un octet FF (EEPROM neuve) vaut la valeur par défaut.
    Const ad_demo As Integer = 0
    Const taille_demo As Integer = 890
    Const ad_odometre As Integer = 895
    Const ad_capteur As Integer = 899
    Const ad_diviseur As Integer = 900
    Const ad_commandes As Integer = 901
    Const ad_note_filler As Integer = 902
    Const ad_sortie_midi As Integer = 903
    Const ad_table_sorties As Integer = 904
    Const ad_table_instrus As Integer = 905
    Const ad_ordre_sorties As Integer = 906
    Const ad_instruments As Integer = 951

    ''' <summary>
    ''' Affiche la version du lecteur dans service_message.
    ''' </summary>
    Public Sub Version_softs_click()
        Dim version As String = version_lecteur()
        If version <> "" Then
            service_message.AppendText(vbCrLf & "Version du lecteur : " & version)
        Else
            service_message.AppendText(vbCrLf & "Le lecteur ne donne pas sa version")
        End If
    End Sub

    ''' <summary>
    ''' L'octet lu à adresse dans p (les paramètres lus depuis ad_capteur), defaut s'il vaut FF.
    ''' </summary>
    Private Function octet_param(ByVal p As String, ByVal adresse As Integer, ByVal defaut As Integer) As Integer
        octet_param = AscW(p.Chars(adresse - ad_capteur))
        If octet_param = 255 Then octet_param = defaut
    End Function

    ''' <summary>
    ''' Lit les paramètres dans l'EEPROM du lecteur et les porte sur Form9 et dans les etat_, pour
    ''' que OK n'envoie que ce que l'utilisateur change. Les handlers de Form9 tiennent Text1 et
    ''' Check5/Check6 exclusifs ; etat_cmb1/2 sont vidés avant de poser les combos, sinon leurs
    ''' handlers marqueraient la table pour un nouvel envoi.
    ''' </summary>
    Public Sub Lect_params_click()
        Dim p As String = lire_memoire("E", ad_capteur, ad_ordre_sorties - ad_capteur)
        If p.Length < ad_ordre_sorties - ad_capteur Then
            service_message.AppendText(vbCrLf & "Lecture des paramètres du lecteur impossible")
            Exit Sub
        End If
        Dim capteur As Integer = octet_param(p, ad_capteur, 0)
        Dim commandes As Integer = octet_param(p, ad_commandes, 3)
        With Form9.DefInstance
            If capteur >= 2 Then
                .Text1.Text = CStr(If(capteur = 2, 1, octet_param(p, ad_diviseur, 0) + 1))
            Else
                .Check5.CheckState = CheckState.Checked
                .Check6.CheckState = If(capteur = 0, CheckState.Checked, CheckState.Unchecked)
            End If
            .Check1.CheckState = commandes And 1
            .Check2.CheckState = (commandes >> 1) And 1
            .Check4.CheckState = (commandes >> 2) And 1
            .Check3.CheckState = If(octet_param(p, ad_note_filler, 0) = 1, CheckState.Checked, CheckState.Unchecked)
            .Combo4.SelectedIndex = octet_param(p, ad_sortie_midi, 0)
            etat_cmb1 = ""
            etat_cmb2 = ""
            .Combo1.SelectedIndex = octet_param(p, ad_table_sorties, 0)
            .Combo2.SelectedIndex = octet_param(p, ad_table_instrus, 0)
            etat_5 = .Check5.CheckState
            etat_6 = .Check6.CheckState
            etat_div = .Text1.Text
            etat_1 = .Check1.CheckState
            etat_2 = .Check2.CheckState
            etat_4 = .Check4.CheckState
            etat_3 = .Check3.CheckState
            etat_cmb4 = .Combo4.Text
            etat_cmb1 = .Combo1.Text
            etat_cmb2 = .Combo2.Text
        End With
        service_message.AppendText(vbCrLf & "Paramètres du lecteur lus")
    End Sub

    ''' <summary>
    ''' Écrit octets à adresse dans l'EEPROM du lecteur, après table à ad_table s'il y en a une,
    ''' et dit dans service_message si le lecteur a tout acquitté.
    ''' </summary>
    Private Sub ecrire_param(ByVal libelle As String, ByVal adresse As Integer, ByVal octets As String, Optional ByVal ad_table As Integer = 0, Optional ByVal table As String = "")
        Dim reponse As String = "A"
        If table <> "" Then reponse = ecrire_memoire("E", ad_table, table)
        If reponse = "A" Then reponse = ecrire_memoire("E", adresse, octets)
        If reponse = "A" Then
            service_message.AppendText(vbCrLf & libelle & " : enregistré dans le lecteur")
        Else
            service_message.AppendText(vbCrLf & libelle & " : échec de l'écriture dans le lecteur")
        End If
    End Sub

    ''' <summary>
    ''' Table lue dans un fichier de ProCaP II\Params, un nombre décimal (0 à 254) par ligne :
    ''' fichier .sor, la sortie de chaque note, note 1 sur la première ligne (32 lignes pour la
    ''' table 29-32, 45 pour la table 42-45) ; fichier .txt, l'instrument midi (numéro de
    ''' programme 0 à 127) de chaque canal, canal 1 sur la première ligne (16 lignes).
    ''' Seules les nb premières lignes comptent ; la table est complétée par FF jusqu'à taille.
    ''' </summary>
    Private Function lire_table(ByVal fichier As String, ByVal nb As Integer, ByVal taille As Integer) As String
        Dim lignes() As String = System.IO.File.ReadAllLines(fichier)
        lire_table = ""
        For i As Integer = 0 To Math.Min(nb, lignes.Length) - 1
            lire_table &= ChrW(CInt(Val(lignes(i))))
        Next i
        lire_table = lire_table.PadRight(taille, ChrW(255))
    End Function

    Public Sub tachydef_F9()
        ecrire_param("Capteur de vitesse : deux fronts", ad_capteur, ChrW(0))
    End Sub

    Public Sub tachy2_F9()
        ecrire_param("Capteur de vitesse : première broche", ad_capteur, ChrW(1))
    End Sub

    Public Sub tachy4_F9()
        ecrire_param("Capteur de vitesse : 1/1", ad_capteur, ChrW(2))
    End Sub

    Public Sub prog_div(ByVal n_moins_1 As Integer)
        ecrire_param("Capteur de vitesse : 1/" & (n_moins_1 + 1), ad_capteur, ChrW(3), ad_diviseur, ChrW(n_moins_1))
    End Sub

    Public Sub efface_table_F9()
        ecrire_param("Ordre des sorties par défaut", ad_table_sorties, ChrW(0), ad_ordre_sorties, New String(ChrW(255), 45))
    End Sub

    Public Sub ordre_sorties_29_32_F9(ByVal fichier As String)
        ecrire_param("Ordre des sorties 29-32", ad_table_sorties, ChrW(1), ad_ordre_sorties, lire_table(fichier, 32, 45))
    End Sub

    Public Sub ordre_sorties_42_F9(ByVal fichier As String)
        ecrire_param("Ordre des sorties 42-45", ad_table_sorties, ChrW(2), ad_ordre_sorties, lire_table(fichier, 45, 45))
    End Sub

    Public Sub cde_relais_seuls_F9()
        ecrire_param("Commandes émises : relais", ad_commandes, ChrW(1))
    End Sub

    Public Sub cde_midi_seul_F9()
        ecrire_param("Commandes émises : midi", ad_commandes, ChrW(2))
    End Sub

    Public Sub cde_relais_midi_F9()
        ecrire_param("Commandes émises : relais et midi", ad_commandes, ChrW(3))
    End Sub

    Public Sub cde_mute_relais_RF_F9()
        ecrire_param("Commandes émises : relais et mute", ad_commandes, ChrW(5))
    End Sub

    Public Sub cde_mute_midi_RF_F9()
        ecrire_param("Commandes émises : midi et mute", ad_commandes, ChrW(6))
    End Sub

    Public Sub cde_mute_relais_midi_RF_F9()
        ecrire_param("Commandes émises : relais, midi et mute", ad_commandes, ChrW(7))
    End Sub

    Public Sub active_nf_F9()
        ecrire_param("Note-filler 42 actif", ad_note_filler, ChrW(1))
    End Sub

    Public Sub desactive_nf_F9()
        ecrire_param("Note-filler 42 inactif", ad_note_filler, ChrW(0))
    End Sub

    Public Sub sortie_midi_D9_F9()
        ecrire_param("Sortie midi D9", ad_sortie_midi, ChrW(0))
    End Sub

    Public Sub sortie_midi_TX_F9()
        ecrire_param("Sortie midi TX", ad_sortie_midi, ChrW(1))
    End Sub

    Public Sub efface_table_instrus_F9()
        ecrire_param("Instruments par défaut", ad_table_instrus, ChrW(0), ad_instruments, New String(ChrW(255), 16))
    End Sub

    Public Sub table_instruments_F9(ByVal fichier As String)
        ecrire_param("Instruments de la liste perso", ad_table_instrus, ChrW(1), ad_instruments, lire_table(fichier, 16, 16))
    End Sub

    Public Sub Aucun_instrument_F9()
        ecrire_param("Aucun instrument", ad_table_instrus, ChrW(2))
    End Sub

    ''' <summary>
    ''' Remet à FF, la valeur par défaut, tous les paramètres et les tables (la sortie midi revient
    ''' en D9), puis les relit dans Form9. L'odomètre et la démo ne changent pas.
    ''' </summary>
    Public Sub init_params_click()
        ecrire_param("Paramètres par défaut", ad_capteur, New String(ChrW(255), ad_instruments + 16 - ad_capteur))
        Lect_params_click()
    End Sub

    ''' <summary>
    ''' Le temps de lecture compté par le lecteur, en heures, minutes et secondes, dans Form5.
    ''' </summary>
    Public Sub Lect_odometre_click()
        Dim o As String = lire_memoire("E", ad_odometre, 4)
        If o.Length < 4 Then
            Form5.DefInstance.Label2.Text = "Lecture impossible"
            Exit Sub
        End If
        Dim secondes As Long = 0
        For Each c As Char In o
            secondes = secondes * 256 + AscW(c)
        Next
        ' EEPROM neuve : rien n'a encore été joué.
        If secondes = &HFFFFFFFFL Then secondes = 0
        Form5.DefInstance.Label2.Text = (secondes \ 3600) & " h " & Format((secondes \ 60) Mod 60, "00") & " min " & Format(secondes Mod 60, "00") & " s"
    End Sub

    ''' <summary>
    ''' Toute l'EEPROM du lecteur dans Form6, 16 octets en hexadécimal par ligne après l'adresse
    ''' en décimal, comme dans le plan ci-dessus.
    ''' </summary>
    Public Sub read_EEPROM()
        Dim e As String = lire_memoire("E", 0, 1024)
        Dim dump As String = ""
        For ad As Integer = 0 To e.Length - 1 Step 16
            dump &= Format(ad, "0000") & " :"
            For Each c As Char In e.Substring(ad, Math.Min(16, e.Length - ad))
                dump &= " " & Hex(AscW(c)).PadLeft(2, "0"c)
            Next
            dump &= vbCrLf
        Next ad
        If e.Length < 1024 Then dump &= "Lecture interrompue après " & e.Length & " octets"
        Form6.DefInstance.Text1.Text = dump
    End Sub

End Class
