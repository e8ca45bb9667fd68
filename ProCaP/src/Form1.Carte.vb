Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ' Une carte a deux zones : A la première moitié, B la seconde (choixa / choixb). Une zone tient
    ' les octets de zone_carte : signature (5), nombre de lignes (5 chiffres), lignes (5 ou 7
    ' octets), table P midi (25) s'il y a lieu, bloc de fin (10), titre (10). Effacée, elle est à FF.
    ' Signatures : PPCaP 29 notes, PPCap 32 notes, PPCAP 42 notes, PPCAm P midi.
    Const attente_carte As Integer = 30

    ''' <summary>
    ''' Length of a zone from its first 10 bytes up to its end block, or -1 when it holds no tune.
    ''' </summary>
    Private Function longueur_zone(ByVal entete As String) As Integer
        If entete.Length < 10 OrElse Not entete.StartsWith("PPC") Then Return -1
        Dim nb As Integer = CInt(Val(entete.Substring(5, 5)))
        Select Case entete.Substring(3, 2)
            Case "Am"
                Return 10 + CInt(Math.Ceiling(nb / 7)) * 7 + 25
            Case "AP"
                Return 10 + nb * 7
            Case Else
                Return 10 + nb * 5
        End Select
    End Function

    Private Function message_echec(ByVal reponse As String) As String
        Select Case reponse
            Case "B"
                Return "Pas de carte dans le programmateur"
            Case "C"
                Return "Adresse hors de la carte"
            Case "D"
                Return "Ecriture refusée : carte défectueuse"
            Case Else
                Return "Le programmateur ne répond pas"
        End Select
    End Function

    ''' <summary>
    ''' The size of the card in the socket, or 0 after saying that there is none.
    ''' </summary>
    Private Function carte_presente() As Integer
        Dim taille As Integer = taille_memoire("C")
        If taille > 0 Then Return taille
        service_message.AppendText(vbCrLf & message_echec(If(taille < 0, "B", "")))
        Return 0
    End Function

    ''' <summary>
    ''' The title of the zone starting at debut, "" when the zone is empty.
    ''' </summary>
    Private Function lire_titre(ByVal debut As Integer) As String
        Dim longueur As Integer = longueur_zone(lire_memoire("C", debut, 10))
        If longueur < 0 Then Return ""
        Return lire_memoire("C", debut + longueur + 10, 10)
    End Function

    Private Sub Infos_carte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Infos_carte.Click
        Dim taille As Integer = carte_presente()
        If taille = 0 Then Exit Sub
        Dim libre As Integer = 0
        Form4.DefInstance.Taille_carte.Text = "Taille de la carte : " & taille & " octets"
        For Each zone_b As Boolean In New Boolean() {False, True}
            Dim debut As Integer = If(zone_b, taille \ 2, 0)
            Dim entete As String = lire_memoire("C", debut, 10)
            Dim longueur As Integer = longueur_zone(entete)
            Dim nom_zone As Label = If(zone_b, Form4.DefInstance.LabelB42, Form4.DefInstance.LabelA42)
            Dim titre_zone As Label = If(zone_b, Form4.DefInstance.titredeB, Form4.DefInstance.titredeA)
            If longueur < 0 Then
                titre_zone.Text = "(vide)"
                libre += taille \ 2
            Else
                titre_zone.Text = lire_memoire("C", debut + longueur + 10, 10)
            End If
            ' A 42-note or P midi zone is named over its title.
            Dim zone_42 As Boolean = longueur >= 0 AndAlso entete.Substring(3, 1) = "A"
            nom_zone.Visible = zone_42
            If zone_42 Then nom_zone.Text = If(zone_b, "B", "A") & If(entete.Substring(3, 2) = "Am", "(P midi) : ", "(42) : ") & titre_zone.Text
        Next
        Form4.DefInstance.Reste.Text = If(libre = 0, "La carte est complète", "Place libre : " & libre & " octets")
        Form4.DefInstance.Reste.Visible = True
        Form4.DefInstance.Show()
    End Sub

    Private Sub Effacer_carte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Effacer_carte.Click
        If MessageBox.Show("Toute la carte sera effacée. Continuer ?", Application.ProductName, MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        Dim taille As Integer = carte_presente()
        If taille = 0 Then Exit Sub
        service_message.AppendText(vbCrLf & "Effacement de la carte")
        Dim reponse As String = ecrire_memoire("C", 0, New String(ChrW(255), taille))
        service_message.AppendText(vbCrLf & If(reponse = "A", "Carte effacée", message_echec(reponse)))
    End Sub

    Private Sub Tester_carte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tester_carte.Click
        Dim taille As Integer = carte_presente()
        If taille = 0 Then Exit Sub
        For Each motif As Integer In New Integer() {&H55, &HAA}
            service_message.AppendText(vbCrLf & "Test de la carte avec le motif " & Hex(motif))
            Dim reponse As String = ecrire_memoire("C", 0, New String(ChrW(motif), taille))
            If reponse <> "A" Then
                service_message.AppendText(vbCrLf & "Carte défectueuse : " & message_echec(reponse))
                Exit Sub
            End If
            Dim lu As String = lire_memoire("C", 0, taille)
            For adresse As Integer = 0 To taille - 1
                If adresse >= lu.Length OrElse AscW(lu(adresse)) <> motif Then
                    service_message.AppendText(vbCrLf & "Carte défectueuse : erreur à l'adresse " & adresse)
                    Exit Sub
                End If
            Next
        Next
        service_message.AppendText(vbCrLf & "Carte bonne")
    End Sub

    Private Sub programmer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles programmer.Click
        If programmer.Text = "Rafraichir" Then
            skip_dialogue = True
            trait_midi()
            skip_dialogue = False
            Exit Sub
        End If
        Dim octets As String = ""
        For Each octet As String In zone_carte("").Split(" "c)
            octets &= ChrW(dec(octet))
        Next
        Dim reponse As String
        If morceau_demo Then
            ' The demo goes into the board's EEPROM: its line count and its lines.
            octets = octets.Substring(5, 5 + nb_lignes * 5)
            service_message.AppendText(vbCrLf & "Programmation de la démo intégrée")
            reponse = ecrire_memoire("E", ad_demo, octets)
            service_message.AppendText(vbCrLf & If(reponse = "A", "Démo intégrée programmée", message_echec(reponse)))
            morceau_demo = False
            Option32.CheckState = If(memo_check32, CheckState.Checked, CheckState.Unchecked)
            mode42.CheckState = If(memo_check42, CheckState.Checked, CheckState.Unchecked)
            Exit Sub
        End If
        Dim taille As Integer = taille_memoire("C")
        If taille < 0 Then
            msg_variable.Text = "Insérer une carte"
            Timer1.Enabled = True
            Dim fin As Date = Date.Now.AddSeconds(attente_carte)
            Do While taille < 0 And Date.Now < fin
                wait(500)
                taille = taille_memoire("C")
            Loop
            Timer1.Enabled = False
        End If
        If taille <= 0 Then
            service_message.AppendText(vbCrLf & message_echec(If(taille < 0, "B", "")))
            Exit Sub
        End If
        If octets.Length > taille \ 2 Then
            service_message.AppendText(vbCrLf & "Morceau trop long : " & octets.Length & " octets pour " & taille \ 2 & " disponibles")
            Exit Sub
        End If
        service_message.AppendText(vbCrLf & "Programmation du morceau " & If(choixb.Checked, "B", "A"))
        reponse = ecrire_memoire("C", If(choixb.Checked, taille \ 2, 0), octets)
        service_message.AppendText(vbCrLf & If(reponse = "A", "Programmation terminée", message_echec(reponse)))
    End Sub

    ''' <summary>
    ''' Reads the tune of the chosen zone back into Liste_tran, with its title and sizes, so that
    ''' programmer writes it to the next card and Sauver fichier Midi saves it.
    ''' </summary>
    Private Sub Copier_carte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Copier_carte.Click
        Dim taille As Integer = carte_presente()
        If taille = 0 Then Exit Sub
        Dim debut As Integer = If(choixb.Checked, taille \ 2, 0)
        copie_42 = False
        copie_pmidi = False
        Dim entete As String = lire_memoire("C", debut, 10)
        Dim longueur As Integer = longueur_zone(entete)
        If longueur < 0 Then
            service_message.AppendText(vbCrLf & "Le morceau " & If(choixb.Checked, "B", "A") & " est vide")
            Exit Sub
        End If
        copie_pmidi = entete.Substring(3, 2) = "Am"
        copie_42 = entete.Substring(3, 2) = "AP"
        ' The boxes follow the copied layout, as zone_carte and the MIDI save read them; their
        ' handlers rebuild the note table. Programmer stays off meanwhile, so none asks for Rafraichir.
        programmer.Enabled = False
        pseudoMidi.CheckState = If(copie_pmidi, CheckState.Checked, CheckState.Unchecked)
        mode42.CheckState = If(copie_42 Or copie_pmidi, CheckState.Checked, CheckState.Unchecked)
        Option32.CheckState = If(entete.Substring(3, 2) = "ap", CheckState.Checked, CheckState.Unchecked)
        Dim taille_rec As Integer = If(copie_42 Or copie_pmidi, 7, 5)
        service_message.AppendText(vbCrLf & "Lecture du morceau " & If(choixb.Checked, "B", "A"))
        Dim donnees As String = lire_memoire("C", debut + 10, longueur + 10)
        nb_lignes = (longueur - 10 - If(copie_pmidi, 25, 0)) \ taille_rec
        Liste_tran.Items.Clear()
        For ligne As Integer = 0 To nb_lignes - 1
            Dim bits As String = ""
            For Each c As Char In donnees.Substring(ligne * taille_rec, taille_rec)
                bits &= Val2StrBin(AscW(c), 8)
            Next
            Liste_tran.Items.Add(bits)
        Next
        If copie_pmidi Then
            ' The program of channels 1-9 and 11-16 follows the 10 bytes of the table's head.
            Liste_prgc.Items.Clear()
            For k As Integer = 0 To 14
                Dim programme As Integer = AscW(donnees(nb_lignes * 7 + 10 + k))
                If programme <> 255 Then Liste_prgc.Items.Add(Format(k + If(k >= 9, 2, 1), "00000") & " " & Format(programme, "00000"))
            Next
        End If
        taille_fich = If(copie_pmidi, CInt(Val(entete.Substring(5, 5))), nb_lignes * taille_rec + 10)
        Titre.Text = donnees.Substring(donnees.Length - 10).TrimEnd()
        morceau_demo = False
        Sauve_midi.Enabled = True
        programmer.Text = "Programmer"
        programmer.Enabled = True
        service_message.AppendText(vbCrLf & "Morceau copié : " & Titre.Text & ". Insérer la carte à programmer")
    End Sub

    ''' <summary>
    ''' Alt+T: writes Titre as the title of the chosen zone.
    ''' </summary>
    Sub prog_titre()
        Dim taille As Integer = carte_presente()
        If taille = 0 Then Exit Sub
        Dim debut As Integer = If(choixb.Checked, taille \ 2, 0)
        Dim longueur As Integer = longueur_zone(lire_memoire("C", debut, 10))
        If longueur < 0 Then
            service_message.AppendText(vbCrLf & "Le morceau " & If(choixb.Checked, "B", "A") & " est vide")
            Exit Sub
        End If
        Dim reponse As String = ecrire_memoire("C", debut + longueur + 10, Titre.Text.PadRight(10).Substring(0, 10))
        If reponse <> "A" Then service_message.AppendText(vbCrLf & message_echec(reponse))
    End Sub

    Sub demande_titres()
        Titre_A_lu = ""
        Titre_B_lu = ""
        Dim taille As Integer = carte_presente()
        If taille = 0 Then Exit Sub
        Titre_A_lu = lire_titre(0)
        Titre_B_lu = lire_titre(taille \ 2)
    End Sub
End Class
