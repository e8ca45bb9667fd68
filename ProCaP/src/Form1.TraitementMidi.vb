Option Compare Text

Imports System.Media
Imports System.IO
Imports AxSCommLib


Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Processes the file at rang_fichier in Liste_fichiers. It converts the Liste_tran events into
    ''' Liste1, separates and aligns notes, writes the card file and the log, then calls multi_fich.
    ''' multi_fich calls back here for the next file, so a batch of n files nests n calls.
    ''' </summary>
    Public Sub trait_midi()
        Dim adf As Double   'dates de début et fin de note (conc, note-on, note-off)
        Dim prg As String = ""
        Dim adf_s As Double
        Dim trame_ev As String = ""
        Dim ADV As String = ""
        Dim NOOF_s As Double
        Dim hauteur As String = ""
        Dim effet As String = ""
        Dim debut As Date = Date.Now
        Dim fin As Date = Date.Now
        Dim nb_evt As Double = 0
        Dim nb_note As Double = 0
        Dim nb_couple As Integer = 0
        Dim nb_PrgC As Integer = 0
        Dim nb_concNOTE As Integer = 0
        Dim nb_concRvrb As Integer = 0

        memo_service_message = ""
        cumul_duree_relais = 0
        ' A new conversion ends what a card copy left.
        copie_42 = False
        copie_pmidi = False

        Sauve_params_reg()   'enregistrement des paramètres actuels

        ' The dialog and counter setup run only on the first call of a batch. gene_multifich_emul
        ' is set when more than one file is chosen, so the nested calls skip this block.
        If Not gene_multifich_emul Then
            If Not skip_dialogue Then
                OpenFileDialog1.Filter = "Fichiers midi (*.mid)|*.mid|Tous les fichiers (*.*)|*.*"
                OpenFileDialog1.FilterIndex = 1
                OpenFileDialog1.ShowDialog()
                Liste_fichiers.Items.Clear()
                For Each nom_fichier As String In OpenFileDialog1.FileNames
                    Liste_fichiers.Items.Add(nom_fichier)
                Next
                rang_fichier = 0
                nombre_fichier = Liste_fichiers.Items.Count
                ' 9999 is kept when the numbers do not come from Numeros_fichiers.txt.
                If RepSurSD.Checked = False Then numero_fichier_emul = 9999
                If RepSurSD.Checked Then
                    Dim num_rep_path As String = mesdoc_dir & "\ProCaP II\Fichiers_emulateur\Numeros_fichiers.txt"
                    If File.Exists(num_rep_path) Then
                        ' Exactly 26 lines are read, and Val turns a missing or non-numeric line
                        ' into 0. A missing file is created with 26 zeros, so the write-back at
                        ' the end finds the same layout.
                        FileOpen(34, num_rep_path, OpenMode.Input)
                        For table_num_rep_ih As Integer = 0 To 25
                            table_num_rep(table_num_rep_ih) = Val(LineInput(34))
                        Next table_num_rep_ih
                    Else
                        FileOpen(34, num_rep_path, OpenMode.Output)
                        For table_num_rep_ih As Integer = 0 To 25
                            table_num_rep(table_num_rep_ih) = 0
                            PrintLine(34, "0")
                        Next table_num_rep_ih
                    End If
                    FileClose(34)
                End If

                If nombre_fichier > 1 Then
                    gene_multifich_emul = True
                    If RepSurSD.Checked = False Then
                        ' Val of a cancelled or empty InputBox gives 0 as the first number.
                        numero_fichier_emul = Val(InputBox("Numéro du premier fichier .dat pour l'émulateur de cartes à puce"))
                    End If

                End If

                'génération d'une table d'association des numéros et titres si option émulateur activée et 1er fichier
                If gen_fich_emul.Checked Then
                    ' The header is written only when the table does not exist yet; later batches
                    ' append a blank separator line instead.
                    If File.Exists(mesdoc_dir & "\ProCaP II\Fichiers_emulateur\Table_titres.txt") = False Then
                        FileOpen(44, mesdoc_dir & "\ProCaP II\Fichiers_emulateur\Table_titres.txt", OpenMode.Output)
                        PrintLine(44, "Emulateur      Titre PPCaP    Fichier midi")
                        PrintLine(44, " ")
                        FileClose(44)
                    Else
                        FileOpen(44, mesdoc_dir & "\ProCaP II\Fichiers_emulateur\Table_titres.txt", OpenMode.Append)
                        PrintLine(44, " ")
                        FileClose(44)
                    End If
                End If
            End If
        End If


        ' An empty file list ends the method here, before the wait cursor is set.
        If rang_fichier >= Liste_fichiers.Items.Count Then Return
        p_filein = Liste_fichiers.Items(rang_fichier)
        If Len(p_filein) = 0 Then Return
        Me.Cursor = Cursors.WaitCursor
        Label4.Text = p_filein
        Titre.Text = System.IO.Path.GetFileName(p_filein)
        nom_midi_complet = Titre.Text ' UTILISÉ POUR LE SESSION LOG
        ' The title is kept to 10 characters. With channel 10 (index 9) checked and P_midi off,
        ' "Pc" plus 8 characters keeps it at 10, e.g. "Bolero_ver" becomes "PcBolero_v".
        If Len(Titre.Text) > 10 Then Titre.Text = Titre.Text.Substring(0, 10)
        If Midi_channel(9).CheckState = CheckState.Checked And P_midi = False Then
            Titre.Text = "Pc" & Titre.Text.Substring(0, Math.Min(8, Titre.Text.Length))
        End If

        service_message.AppendText(vbCrLf & "Désassemblage du fichier midi")
        '*** appel de la routine de traitement midi
        Try
            Call PP_MidiD()
        Catch When p_rc <> 0
            ' A file that is not MIDI, or is cut short, ends its batch here with the parser's word.
            ' The records it has left go, and nothing is left to program or save, as at start.
            service_message.AppendText(vbCrLf & p_msg)
            Liste_tran.Items.Clear()
            programmer.Enabled = False
            Sauve_midi.Enabled = False
            Me.Cursor = Cursors.Default
            skip_dialogue = False
            gene_multifich_emul = False
            Return
        Finally
            ' The MIDI file, number 1, is closed even when the parse fails on a corrupt file.
            FileClose(1)
        End Try
        '*** assemblage des événements externes (Timbre sur fichier LI ou Control changes sur fichiers PMidi)
        Liste1.Items.Clear() 'efface la ressource ajoutée lors de la dernière passe
        Liste_prgc.Items.Clear()  'efface la liste des program change rencontrés
        Dim maxi_prog As Integer
        Dim ih As Integer
        Dim ih_ref As Integer  'compteur pour la suite de la boucle (lignes encodées échantillonnées)
        Dim Pas As Double 'donne le temps en ms entre 2 échantillons du fichier final (20 ms par échantillon)
        Dim adv_s As String = ""
        Dim Chanel As Integer = 1
        Dim no_channel As Boolean = True 'indique que l'utilisateur aucun canal audio sélectionné

        ' Both passes below start at index 1, so the gauge reaches Count - 1 and never exceeds
        ' Maximum.
        maxi_prog = Liste_tran.Items.Count
        gauge1.Maximum = maxi_prog
        gauge1.Value = 0 ' remise à 0 de la jauge
        gauge1.Refresh() '
        ih_ref = 0  'compteur pour la suite de la boucle (lignes encodées échantillonnées)
        Pas = Val(Pas_ech.Text)

        'ajoute deux événements pour garantir le départ des fichiers midi sans événement note in ou control change
        For i_chanel As Double = 0 To 15 Step 1
            ' Midi_channel needs 16 entries. Channel n of the events is at index n - 1, so a
            ' channel field of 0 or above 16 falls outside the array.
            If Midi_channel(i_chanel).CheckState = CheckState.Checked Then
                no_channel = False
            End If
        Next i_chanel
        ' The two channel-16 events at times 0 and 7 are added only when some channel is selected.
        ' With none selected every channel is kept and no start events are added.
        If no_channel = False Then
            Liste1.Items.Add("0000000 00127 NOTE 16 000")
            Liste1.Items.Add("0000007 00127 NOOF 16 000")
        End If
        'repère la première note pour auter le silence initial
        Dim first_note As Boolean = False
        talon = 10   '10 ticks ajoutés en début de ligne Midi_tt et Midi_ch par la routine PP_midiD
        Dim ev_pre_ADV As Integer
        Dim ev_ADV As Integer = 0
        For ih = 1 To Liste_tran.Items.Count - 1
            ADV = Liste_tran.Items(ih)
            ' detecte la preemiere note de l'ensemble des canaux sélectionnés
            If ADV.StartsWith("TNAM") Then first_note = False
            ' TNAM restarts the search, so each track offers its first note with a value above 2
            ' in columns 26-30. talon only drops below its starting 10 when such a note starts
            ' earlier.
            If first_note = False Then
                ev_pre_ADV = ev_ADV
                ev_ADV = Val(ADV.Substring(4, 8))
                If ADV.StartsWith("NOTE") Then
                    If Val(ADV.Substring(26, 5)) > 2 Then  'vérifie l'absence de débit à vide du relais
                        If ev_ADV < talon Then talon = ev_ADV  ' si première note détectée
                        first_note = True
                    End If
                End If
            End If
            Application.DoEvents()
        Next ih
        ' A result at or below zero disables the shift; a positive result also loses the 10 ticks
        ' PP_MidiD inserts.
        talon = talon - ev_pre_ADV
        If talon <= 0 Then
            talon = 0
        Else
            talon = talon - 10
        End If

        For ih = 1 To Liste_tran.Items.Count - 1
            ADV = Liste_tran.Items(ih)
            'commence par les notes (marteaux)
            If ADV.StartsWith("NOTE") And Val(ADV.Substring(4, 8)) <> 999999 Then
                ' Entries at 999999 are skipped. Chanel keeps its value into later passes, so a
                ' NOOF line is tested against the channel of the last NOTE, PRGC or CONC read.
                Chanel = Val(ADV.Substring(20, 5))
                hauteur = ADV.Substring(23, 2)
                effet = ADV.Substring(40, 3)
                If Midi_channel(Chanel - 1).CheckState = CheckState.Checked Or no_channel = True Then
                    'retient les valeurs des événements d'après le Chanel
                    nb_evt = nb_evt + 1
                    ' Ticks become samples as (tick - talon) x vitesse / 1000 / Pas. Example: tick
                    ' 1010, talon 10, vitesse 500 and Pas 20 give 1000 x 0.5 / 20 = 25.
                    adf = (Val(ADV.Substring(4, 8)) - talon) * (Val(vitesse.Text) / 1000) / Pas
                    ' Durations are floored, so a note shorter than one sample gets 0. It is then
                    ' dropped together with its NOOF, which tests the same adf_s.
                    adf_s = Math.Floor(Val(ADV.Substring(32, 5)) * (Val(vitesse.Text) / 1000) / Pas)
                    prg = ADV.Substring(26, 5)
                    cumul_duree_relais = cumul_duree_relais + adf_s
                    If Not (adf_s = 0) Then 'vérifie que l'événement ne soit pas une note de durée nulle
                        nb_couple = nb_couple + 1
                        ' Format rounds to 7 digits. A time of 10,000,000 samples or more widens
                        ' the field and shifts every fixed column read by separe_notes and
                        ' supp_micro_ev.
                        adv_s = Format(adf, "0000000")
                        trame_ev = adv_s & " " & prg & " " & "NOTE" & " " & hauteur & " " & effet
                        Liste1.Items.Add(trame_ev)
                    End If
                End If
            End If
            If ADV.StartsWith("NOOF") Then
                If Midi_channel(Chanel - 1).CheckState = CheckState.Checked Or no_channel = True Then
                    ' on retient l'événement note-0ff seulement si l'événement note_on n'est pas une note de durée nulle

                    If Not (adf_s = 0) Then
                        ' The NOOF line reuses prg and hauteur from earlier lines. Each NOOF must
                        ' therefore follow its own NOTE with no other entry setting hauteur in
                        ' between.
                        NOOF_s = (Val(ADV.Substring(4, 8)) - talon) * (Val(vitesse.Text) / 1000) / Pas
                        ' ADV now holds the time, so the PRGC and CONC tests later in this pass
                        ' cannot match.
                        ADV = Format(NOOF_s, "0000000")
                        trame_ev = ADV & " " & prg & " " & "NOOF" & " " & hauteur & " 000"
                        Liste1.Items.Add(trame_ev)
                        nb_note = nb_note + 1
                    End If
                End If
            End If

            If P_midi = True Then
                If ADV.StartsWith("PRGC") Then
                    Chanel = Val(ADV.Substring(20, 5))
                    If Midi_channel(Chanel - 1).CheckState = CheckState.Checked Or no_channel = True Then
                        Liste_prgc.Items.Add(ADV.Substring(20, 11))
                        ' Program and control change times are converted without subtracting
                        ' talon. The value field marks the kind: 00002 for a program change, 00000
                        ' for channel volume (CC 7) and 00001 for reverb (CC 91).
                        adf = Val(ADV.Substring(4, 8)) * (Val(vitesse.Text) / 1000) / Pas
                        adv_s = Format(adf, "0000000")
                        hauteur = ADV.Substring(23, 2)
                        trame_ev = adv_s & " " & "00002" & " " & "NOTE" & " " & hauteur & " " & ADV.Substring(28, 3)
                        Liste1.Items.Add(trame_ev)
                        nb_PrgC = nb_PrgC + 1
                    End If
                End If
            End If

            If P_midi = True Then
                If ADV.StartsWith("CONC") Then
                    Chanel = Val(ADV.Substring(20, 5))
                    If Midi_channel(Chanel - 1).CheckState = CheckState.Checked Or no_channel = True Then
                        ' The controller number is compared as the two characters at columns
                        ' 29-30. Only "07" and "91" are kept; other controllers are dropped.
                        If ADV.Substring(29, 2) = "07" Then ' si le Control Change est du volume canal
                            adf = Val(ADV.Substring(4, 8)) * (Val(vitesse.Text) / 1000) / Pas
                            adv_s = Format(adf, "0000000")
                            hauteur = ADV.Substring(23, 2)
                            effet = ADV.Substring(34, 3)
                            trame_ev = adv_s & " " & "00000" & " " & "NOTE" & " " & hauteur & " " & effet
                            Liste1.Items.Add(trame_ev)
                            nb_concNOTE = nb_concNOTE + 1
                        End If
                        If ADV.Substring(29, 2) = "91" Then 'si le control change est de la réverbération

                            adf = Val(ADV.Substring(4, 8)) * (Val(vitesse.Text) / 1000) / Pas
                            adv_s = Format(adf, "0000000")
                            hauteur = ADV.Substring(23, 2)
                            effet = ADV.Substring(34, 3)
                            trame_ev = adv_s & " " & "00001" & " " & "NOTE" & " " & hauteur & " " & effet
                            Liste1.Items.Add(trame_ev)
                            nb_concRvrb = nb_concRvrb + 1
                        End If
                    End If
                End If
            End If
            ih_ref = ih_ref + 1
            gauge1.Value = ih_ref  ' positionne la jauge à l'itération traitée
            Application.DoEvents()
        Next ih
        '*** Reporter le nombre d'événement dans service_message
        '** création et remplissage du fichier log
        If session_log = False Then ' le fichier n'a pas déjà été ouvert
            ' The first file of a session truncates the log, and later files append after a
            ' separator. File number 7 is reused by separe_notes and supp_micro_ev, which open it
            ' only after this close.
            FileOpen(7, mesdoc_dir & "\ProCaP II\ProCaP.log", OpenMode.Output)
            session_log = True
        Else
            FileOpen(7, mesdoc_dir & "\ProCaP II\ProCaP.log", OpenMode.Append)
            PrintLine(7, " ")
            PrintLine(7, "-------------------------------------------------------------------------")
            PrintLine(7, " ")
        End If

        PrintLine(7, "Traitement de : " & p_filein)
        PrintLine(7, Date.Now)
        PrintLine(7, " ")
        PrintLine(7, "Désassemblage du fichier midi")
        PrintLine(7, Str(nb_evt) & ((" événements note-ON identifiés")))
        PrintLine(7, Str(nb_note) & ((" événements note-OFF identifiés")))
        PrintLine(7, Str(nb_couple) & ((" couples d'événements note-ON/note-OFF retenus")))
        If P_midi = True Then
            PrintLine(7, Str(nb_PrgC) & ((" Program Change retenus")))
            PrintLine(7, Str(nb_concNOTE) & ((" Control Change volume canal (07) retenus")))
            PrintLine(7, Str(nb_concRvrb) & ((" Control Change réverbération (91) retenus")))
        End If

        FileClose(7)
        ' Separation runs before alignment. Both rewrite Liste1 in place, and a zero or
        ' non-numeric setting skips the step.
        If Val(separe_note.Text) > 0 Then Call separe_notes()
        If Val(aligne_note.Text) > 0 Then Call supp_micro_ev()
        If P_midi = False Then
            fichier_carte()
        Else
            fichier_carte_P_midi()
        End If


        '** ajoute création fichier émulateur (version successive progressive v1.5.1)
        If gen_fich_emul.Checked Then
            write_file_emul() 'v1.5.1
        End If
        ' multi_fich may process all remaining files before returning. This write-back then runs
        ' once per nested call, each time with the same shared table.
        multi_fich()
        If gen_fich_emul.Checked And RepSurSD.Checked Then
            Dim num_rep_path As String = mesdoc_dir & "\ProCaP II\Fichiers_emulateur\Numeros_fichiers.txt"
            If File.Exists(num_rep_path) Then File.Delete(num_rep_path)
            FileOpen(34, num_rep_path, OpenMode.Output)
            For table_num_rep_ih As Integer = 0 To 25
                PrintLine(34, table_num_rep(table_num_rep_ih).ToString)
            Next table_num_rep_ih
            FileClose(34)
        End If

        'fin de traitement midi 
        memo_service_message = service_message.Text
        Me.Cursor = Cursors.Default
        ' Reset so the next manual run shows the dialog.
        skip_dialogue = False

    End Sub
    ''' <summary>
    ''' Advances rang_fichier and recurses while files remain. After the last file it clears
    ''' gene_multifich_emul, so the next run starts a new batch.
    ''' </summary>
    Private Sub multi_fich()
        Dim mess_fin_gen As DialogResult
        If gene_multifich_emul Then
            If rang_fichier < nombre_fichier - 1 Then
                rang_fichier = rang_fichier + 1
                trait_midi()
            Else
                gene_multifich_emul = False
                mess_fin_gen = MsgBox("Fin de génération pour l'émulateur de cartes à puce" & vbLf & vbLf & "Les fichiers sont enregistrés sous : " & vbLf & "Documents/ProCaP II/Fichiers_emulateur")
            End If
        End If
    End Sub

    '*** Routine qui parcoure les événements de la Liste 1 (monophonique) et sépare les événements audio
    '***                     lorsque l'intervalle de temps est inférieur à la distance définie
    Private Sub separe_notes()
        Dim entree As String = ""
        Dim entree_suivante As String = ""  'initialise suivant
        Dim ligne_entree As String = ""
        Dim ligne_sortie As String = ""
        Dim nb_sep As Integer = 0
        Dim Intdelta As Double
        Dim ecart As Integer
        Dim Double_timeNOTE As Double = 0
        Dim Double_timeNOOF As Double = 0
        Dim hauteurNOTE As String = ""
        Dim hauteurNOOF As String = ""
        Dim effetNOTE As String = ""
        Dim effetNOOF As String = ""
        Dim effet_suivant As String = ""
        Dim effet_suivant_complet As String = ""
        Dim chanNOTE As String = ""
        Dim chanNOOF As String = ""
        Dim Str_timeNOTE As String = ""
        Liste2.Items.Clear() 'efface pour reconstruire à partir des événements Liste1
        Dim i As Single
        For i = 0 To Liste1.Items.Count - 1
            entree = Liste1.Items(i)
            ' Liste1 lines "ttttttt vvvvv TYPE hh eee" become "vvvvv hh ttttttt TYPE eee". The
            ' value field is then at 0-4, the two-character field at 6-7, the time at 9-15, the
            ' type at 17-20 and the last field at 22-24.
            ligne_entree = entree.Substring(8, 5) & " " & entree.Substring(19, 2) & " " & entree.Substring(0, 7) & " " & entree.Substring(14, 4) & " " & entree.Substring(22, 3)
            Liste2.Items.Add(ligne_entree)
            Application.DoEvents()
        Next i
        service_message.AppendText(vbCrLf & "Séparation des notes distantes de moins de " & separe_note.Text & " temps")
        gauge1.Maximum = Liste2.Items.Count
        gauge1.Value = 0 ' remise à 0 de la jauge (jauge valide)
        gauge1.Refresh() '
        '*** reécriture des événements avec séparation lorsque l'intervalle entre notes est trop fin
        Liste1.Items.Clear() 'efface l'ancienne liste "Liste1"
        ' The 25 spaces match the Liste2 line length, so the substrings on the first pass do not
        ' fail. The i > 0 test keeps this blank entry from being written.
        Dim trame As String = "                         " 'remplissage des premiers caractères  initialisé pour passer l'étape du remplissage
        ' The loop runs one past the end because each pass writes the previous entry (trame). The
        ' last entry is written on the pass i = Count, where entree_suivante still holds it.
        For i = 0 To Liste2.Items.Count
            hauteurNOTE = trame.Substring(0, 5)
            Double_timeNOTE = Val(trame.Substring(9, 7))
            chanNOTE = trame.Substring(17, 4)

            effetNOOF = trame.Substring(6, 2)
            effetNOTE = trame.Substring(6, 2) & " " & trame.Substring(22, 3)
            If i < Liste2.Items.Count Then entree_suivante = Liste2.Items(i)
            hauteurNOOF = entree_suivante.Substring(0, 5)
            Double_timeNOOF = Val(entree_suivante.Substring(9, 7))
            chanNOOF = entree_suivante.Substring(17, 4)
            effet_suivant = entree_suivante.Substring(6, 2)
            effet_suivant_complet = entree_suivante.Substring(6, 2) & " " & entree_suivante.Substring(22, 3)
            ecart = Double_timeNOOF - Double_timeNOTE
            ' On the last pass the entry is compared with itself, which never forms a NOOF/NOTE
            ' pair.
            If hauteurNOOF = hauteurNOTE And effet_suivant = effetNOOF Then
                ' on a trouvé deux événements note similaire
                If Double_timeNOOF - Double_timeNOTE <= Val(separe_note.Text) Then
                    ' A NOOF followed within separe_note by a NOTE with the same value and
                    ' two-character fields is moved earlier, so the gap becomes separe_note.
                    ' Example: with separe_note 5, a NOOF at 100 and the next NOTE at 103, the
                    ' NOOF is written at 98.
                    If chanNOOF = "NOTE" And chanNOTE = "NOOF" Then
                        ' il y a paire note_on note-off
                        If Intdelta > Val(separe_note.Text) Then Double_timeNOTE -= Val(separe_note.Text) - (Double_timeNOOF - Double_timeNOTE)
                        ' The shift applies only when Intdelta, the gap before this NOOF, exceeds
                        ' separe_note. The shift is at most separe_note, so the NOOF stays after
                        ' the preceding event. nb_sep counts every matching pair.
                        nb_sep = nb_sep + 1
                    End If
                End If
            End If
            Str_timeNOTE = Format(Double_timeNOTE, "0000000")  ' convertie l'adresse double en chaine de caractère string
            ligne_sortie = Str_timeNOTE & " " & hauteurNOTE & " " & chanNOTE & " " & effetNOTE
            If i > 0 Then Liste1.Items.Add(ligne_sortie)
            trame = entree_suivante
            ' ecart is an Integer, so the gap carried to the next pass is rounded.
            Intdelta = ecart
            gauge1.Value = i  ' positionne la jauge à l'itération traitée
            Application.DoEvents()
        Next
        '** création et remplissage du fichier log
        FileOpen(7, mesdoc_dir & "\ProCaP II\ProCaP.log", OpenMode.Append)
        PrintLine(7, " ")
        PrintLine(7, "Séparation des notes")
        PrintLine(7, " Distance minimale définie dans Pré-traitements : " & Str(separe_note.Text) & " temps de 1/240 s")
        ' 0 and 1 take the singular wording.
        If nb_sep > 1 Then
            PrintLine(7, Str(nb_sep) & ((" séparations ont été effectuées")))
        Else
            PrintLine(7, Str(nb_sep) & ((" séparation effectuée")))
        End If
        FileClose(7)

    End Sub

    '*** Routine qui parcoure les événements de la Liste 1 (monophonique) pour ligner les débuts de notes décalés
    Private Sub supp_micro_ev()
        Dim entree As String = ""
        Dim entree_suivante As String = ""
        Dim ligne_entree As String = ""
        Dim ligne_sortie As String = ""
        Dim prev_note_on As Boolean = False
        Dim prev_note As Boolean = False
        Dim nb_evt_aligne As Integer = 0
        Dim t_deb_on As Double = 0
        Dim t_fin_on As Double = 0
        Dim adresse_deb_on As Integer = 0
        Dim type_evt_entree As String = ""
        Dim type_evt_suivant As String = ""
        Dim str_hauteur_deb As String = ""
        Dim str_hauteur_fin As String = ""
        Dim str_effet_deb As String = ""
        Dim str_effet_fin As String = ""
        Dim str_adresse_deb_aligne As String = ""
        Dim str_adresse_fin_aligne As String = ""
        '*** assemblage des événements externes
        service_message.AppendText(vbCrLf & "Ré-alignement des notes décalées de " & aligne_note.Text & " temps")
        Application.DoEvents()
        Liste2.Items.Clear() ' efface la liste d'échange
        Dim i As Single
        For i = 0 To Liste1.Items.Count - 1
            entree = Liste1.Items(i)
            ligne_entree = entree.Substring(14, 4) & " " & entree.Substring(0, 7) & " " & entree.Substring(8, 5) & entree.Substring(18, 7) 'bcrire juste event NOTE et NOOF
            Liste2.Items.Add(ligne_entree)
            Application.DoEvents()
        Next i
        gauge1.Maximum = Liste2.Items.Count
        gauge1.Value = 0 ' remise à 0 de la jauge (jauge valide)
        gauge1.Refresh() '
        '*** comparaison des événements deux par deux et alignement lorsque l'intervalle de temps est inférieur au décalage défini
        Liste1.Items.Clear() 'efface l'ancienne liste "Liste1"
        ' This uses the same one-pass lag as separe_notes. The blank first trame is never written,
        ' and the last entry is written on the pass ih = Count.
        Dim trame As String = "                         " 'remplissage des premiers caractères  initialisé pour passer l'étape du remplissage
        Dim ih As Single
        For ih = 0 To Liste2.Items.Count
            type_evt_entree = trame.Substring(0, 4)
            t_deb_on = Val(trame.Substring(5, 7))
            str_hauteur_deb = trame.Substring(13, 5)
            str_effet_deb = trame.Substring(18, 7)  ' pour l'écriture en Liste 1 final
            If ih < Liste2.Items.Count Then entree_suivante = Liste2.Items(ih)
            type_evt_suivant = entree_suivante.Substring(0, 4)  ' pour l'écriture en Liste 1 final
            t_fin_on = Val(entree_suivante.Substring(5, 7))
            str_hauteur_fin = entree_suivante.Substring(13, 5)
            str_effet_fin = entree_suivante.Substring(18, 7)
            '*** initialise la valeur des adresse des débuts de note (ligne décalée à conserver)
            If type_evt_suivant = "NOTE" And type_evt_entree = "NOTE" Then
                ' Two NOTE entries within aligne_note start a group. adresse_deb_on keeps the time
                ' of the group's first NOTE until a NOTE pair with a larger gap ends it.
                If t_fin_on - t_deb_on <= Val(aligne_note.Text) Then
                    If prev_note = False Then
                        adresse_deb_on = t_deb_on
                        prev_note = True
                    End If
                Else
                    prev_note = False
                End If
                ' The entry after a grouped pair is written at adresse_deb_on, but only when its
                ' own successor is also a NOTE. Example: NOTE 100, NOTE 102 and NOTE 110 with
                ' aligne_note 3 write the 102 entry at 100.
                If prev_note_on = True Then
                    str_adresse_fin_aligne = Format(adresse_deb_on, "0000000")
                    ligne_sortie = str_adresse_fin_aligne & " " & str_hauteur_deb & " " & type_evt_entree & str_effet_deb
                    prev_note_on = False
                    nb_evt_aligne = nb_evt_aligne + 1
                Else
                    str_adresse_deb_aligne = Format(t_deb_on, "0000000")
                    ligne_sortie = str_adresse_deb_aligne & " " & str_hauteur_deb & " " & type_evt_entree & str_effet_deb
                End If
            Else
                str_adresse_deb_aligne = Format(t_deb_on, "0000000")
                ligne_sortie = str_adresse_deb_aligne & " " & str_hauteur_deb & " " & type_evt_entree & str_effet_deb
            End If

            If ih > 0 Then Liste1.Items.Add(ligne_sortie)
            trame = entree_suivante
            prev_note_on = prev_note
            gauge1.Value = ih  ' positionne la jauge à l'itération traitée
            Application.DoEvents()
        Next
        '** création et remplissage du fichier log
        FileOpen(7, mesdoc_dir & "\ProCaP II\ProCaP.log", OpenMode.Append)
        PrintLine(7, " ")
        PrintLine(7, "Ré-alignement des débuts de notes décalés")
        PrintLine(7, " Décalage max défini dans Pré-traitements : " & Str(aligne_note.Text) & " temps de 1/240 s")
        ' 0 and 1 take the singular wording.
        If nb_evt_aligne > 1 Then
            PrintLine(7, Str(nb_evt_aligne) & ((" Ré-alignements ont été effectués")))
        Else
            PrintLine(7, Str(nb_evt_aligne) & ((" ré-alignement effectué")))
        End If
        FileClose(7)

    End Sub


End Class
