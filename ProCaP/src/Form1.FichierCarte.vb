' Builds the card table in Liste_tran from the event list in Liste1, then turns it into the bytes
' of a card file. fichier_carte handles the note-state modes and fichier_carte_P_midi handles the
' pseudo-MIDI byte stream. Each builder also sets nb_lignes, taille_fich and temps_prog, writes a
' size message and appends a summary to ProCaP.log. zone_carte reads Liste_tran, nb_lignes and
' taille_fich, so a builder must run first; write_file_emul writes the zone_carte text to a
' numbered emulator file. The small handlers at the end open Form8 or Form2, or keep choixa and
' choixb opposite.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Each output line stands for one group of Liste1 events that share a date: the delay since
	''' the previous group, then the note state after all of the group's events, one bit per slot. A
	''' line is written only when the next date arrives, so it carries the delay computed when its
	''' group opened. Each Liste1 line is read as a 7-character date, a piece number at column 8 and
	''' the event kind at column 14.
	''' </summary>
	Private Sub fichier_carte()
		' Construit la table d'evenement cles (1 ligne par evenement)
		' cf document "Analyse_mode_42noteancien_1" (avril 2004)
		
		
		Dim date_lue As String = ""
		Dim ligne As String = ""
		Dim ligne_sec As String = ""
        Dim liste_instants As New System.Text.StringBuilder
		Dim ligne_tran_seq As String = ""
		Dim date_lue_valeur_ref As Double
		Dim date_lue_valeur As Double
        Dim delta_date As Double
        ' The longest delay of one line: 11 bits, or in 32-note mode 127 units of 16.
        Dim delai_max As Double = 2047

        Dim prem_ligne As Boolean
        Dim num_piece_lue As String = ""
		
		
		Liste_tran.Items.Clear()
		' -1 matches no date that can be read, so the first line always opens a new group.
		date_lue_valeur_ref = -1
		delta_date = 0
		If Option32.CheckState = System.Windows.Forms.CheckState.Checked Then delai_max = 2032
		nb_lignes = 0
		
		service_message.AppendText(vbCrLf & "Création du fichier carte")
		
		' Slots 0 to 44 cover the 45 bits of 42-note mode. registre_notes holds the on/off bit
		' written to the card, and nb_fois_on counts the NOTE events still open on each slot.
		For instant As Single = 0 To 44 Step 1
			registre_notes(instant) = 0
			nb_fois_on(instant) = 0
		Next instant
		
		prem_ligne = True
		
		gauge1.Maximum = Liste1.Items.Count()
		gauge1.Value = 0
		gauge1.Refresh()
		
		' The loop runs one pass past the last item. That pass keeps the last line's text but uses
		' date 0, which differs from the reference, so the final group is closed and written.
		For compteur_lignes As Double = 0 To Liste1.Items.Count() Step 1
			If compteur_lignes < Liste1.Items.Count() Then
				ligne = CStr(Liste1.Items.Item(compteur_lignes))
			End If
			If compteur_lignes = Liste1.Items.Count() Then
				date_lue_valeur = 0
			Else
				date_lue_valeur = Val(ligne.Substring(0, 7))
			End If
			
			' An event at the same date as the open group only changes slot states; no line is
			' written.
			If date_lue_valeur = date_lue_valeur_ref Then
				num_piece_lue = CStr(Val(ligne.Substring(8, 5)))
				date_lue = ligne.Substring(14, 4)
				
				' Every slot whose organ MIDI number equals the piece number is affected, so one
				' piece can drive several slots. Overlapping NOTE events are counted: two NOTE
				' events and then one other event leave the slot on. It goes off only when the
				' count is back to zero, and an extra off at zero is ignored. Any kind other than
				' "NOTE" counts as an off.
				For instant = 0 To 44 Step 1
					If inpout.numeros_midi_orgue(instant) = Int(num_piece_lue) Then
						If date_lue = "NOTE" Then
							If nb_fois_on(instant) = 0 Then
								registre_notes(instant) = 1
							End If
							nb_fois_on(instant) += 1
						Else
							If nb_fois_on(instant) > 0 Then
								nb_fois_on(instant) -= 1
							End If
							If nb_fois_on(instant) = 0 Then
								registre_notes(instant) = 0
							End If
						End If
					End If
				Next instant
			Else
				
				If Not prem_ligne Then
					' ligne_sec keeps the previous group's state string for the filler lines
					' below; liste_instants is then rebuilt for the group just closed.
					ligne_sec = liste_instants.ToString()
					liste_instants = New System.Text.StringBuilder("")
					If morceau_demo Then
						' Bits run from the highest slot down to slot 0. An 11-bit delay with 29
						' or 45 state bits, or an 8-bit delay with 32 bits, gives 40 or 56 bits,
						' which are the 5 or 7 bytes per line used for taille_fich and by
						' zone_carte.
						For instant = 0 To 28 Step 1
                            liste_instants.Append(CStr(registre_notes(28 - instant)))
						Next instant
					Else
						If mode42.CheckState = System.Windows.Forms.CheckState.Checked Then
							For instant = 0 To 44 Step 1
                                liste_instants.Append(CStr(registre_notes(44 - instant)))
							Next instant
						Else
							If Option32.CheckState = System.Windows.Forms.CheckState.Checked Then
								For instant = 0 To 31 Step 1
                                    liste_instants.Append(CStr(registre_notes(31 - instant)))
                                Next instant
                            Else
                                For instant = 0 To 28 Step 1
                                    liste_instants.Append(CStr(registre_notes(28 - instant)))
                                Next instant
                            End If
                        End If
                    End If
                    ' A gap that fits is written with the delay prepared when the group opened.
                    If delta_date <= delai_max Then
                        Liste_tran.Items.Add(ligne_tran_seq & liste_instants.ToString())
                        nb_lignes += 1
                    Else
                        ' At this point delta_date and ligne_tran_seq still describe the gap
                        ' before the group just closed. The delay field tops out at delai_max,
                        ' so a longer gap becomes filler lines of delai_max that repeat the
                        ' previous state (ligne_sec), then one line with the remainder and the new
                        ' state. Example: 5000 gives 2047, 2047, then 906.
                        Do While delta_date > delai_max
                            ' In 32-note mode the filler uses the long form with 127, which stands
                            ' for 127 × 16 = 2032, the same as delai_max.
                            If Option32.CheckState = System.Windows.Forms.CheckState.Checked Then
                                ligne_tran_seq = "1" & inpout.Val2StrBin(127, 7)
                            Else
                                ligne_tran_seq = inpout.Val2StrBin(2047, 11)
                            End If
                            Liste_tran.Items.Add((ligne_tran_seq) & (ligne_sec))
                            nb_lignes += 1
                            delta_date = delta_date - delai_max
                        Loop
                        ' The remainder is encoded again here. Example in 32-note mode: 2500 -
                        ' 2032 = 468, and 468 / 16 = 29.25 becomes 29 in the long form.
                        If Option32.CheckState <> System.Windows.Forms.CheckState.Checked Then
                            ligne_tran_seq = inpout.Val2StrBin(CInt(delta_date), 11)
                        ElseIf delta_date < 128 Then
                            ligne_tran_seq = "0" & inpout.Val2StrBin(CInt(delta_date), 7)
                        Else
                            ligne_tran_seq = "1" & inpout.Val2StrBin(CInt(delta_date / 16), 7)
                        End If
                        Liste_tran.Items.Add((ligne_tran_seq) & (liste_instants.ToString()))
                        nb_lignes += 1
                    End If
                End If
                
                ' The delay computed here belongs to the group being opened and is written only
                ' when that group closes.
                If prem_ligne Then
                    If Not morceau_demo Then
                        ' The first delay is the initial-delay field converted into ticks of
                        ' Pas_ech. Example: 2000 / 10 gives 200.
                        delta_date = Int(Delai_init.Text / Val(Pas_ech.Text))
                    Else
                        delta_date = Int(Delai_init_demo.Text / Val(Pas_ech.Text))
                    End If
                Else
                    ' The delay is counted in Liste1 date units: groups at 1200 and 1450 give 250.
                    delta_date = date_lue_valeur - date_lue_valeur_ref
                End If
                
                ' The 32-note delay is one byte. Top bit 0 carries the exact value up to 127; top
                ' bit 1 carries the value in units of 16, rounded by CInt. Example: 500 gives "1"
                ' with 31 (500 / 16 = 31.25).
                If Option32.CheckState = System.Windows.Forms.CheckState.Checked Then
                    If delta_date < 128 Then
                        ligne_tran_seq = "0" & inpout.Val2StrBin(CInt(delta_date), 7)
                    Else
                        ligne_tran_seq = "1" & inpout.Val2StrBin(CInt(delta_date / 16), 7)
                    End If
                    '===== 11/02/2009 =================================================
                    If (Form2.DefInstance.Check1.CheckState = System.Windows.Forms.CheckState.Checked Or Form2.DefInstance.Check2.CheckState = System.Windows.Forms.CheckState.Checked) And nb_lignes = 0 Then
                        ligne_tran_seq = "10011010"
                    End If
                    '====== fin du 11/02/2009 =========================================
                Else
                    '===== 11/02/2009 =================================================

                    If (Form2.DefInstance.Check1.CheckState = System.Windows.Forms.CheckState.Checked Or Form2.DefInstance.Check2.CheckState = System.Windows.Forms.CheckState.Checked) And nb_lignes = 0 Then
                        ligne_tran_seq = "00110010001"
                    Else
                        '====== fin du 11/02/2009 ======================================= 
                        ligne_tran_seq = inpout.Val2StrBin(CInt(delta_date), 11)
                    End If
                End If
                
                ' The opening event is applied the same way as in the same-date branch, after the
                ' reference date has moved to it.
                prem_ligne = False
                date_lue_valeur_ref = date_lue_valeur
                num_piece_lue = CStr(Val(ligne.Substring(8, 5)))
                date_lue = ligne.Substring(14, 4)
                
                For instant = 0 To 44 Step 1
                    If inpout.numeros_midi_orgue(instant) = Int(num_piece_lue) Then
                        date_lue_valeur_ref = date_lue_valeur
                        If date_lue = "NOTE" Then
                            If nb_fois_on(instant) = 0 Then
                                registre_notes(instant) = 1
                            End If
                            nb_fois_on(instant) += 1
                        Else
                            If nb_fois_on(instant) > 0 Then
                                nb_fois_on(instant) -= 1
                            End If
                            If nb_fois_on(instant) = 0 Then
                                registre_notes(instant) = 0
                            End If
                        End If
                    End If
                Next instant
            End If
            
            ' DoEvents keeps the form and gauge responsive during long builds. gauge1.Maximum
            ' equals the item count, so the extra pass still fits the gauge.
            gauge1.Value = CInt(compteur_lignes)
            System.Windows.Forms.Application.DoEvents()
		Next compteur_lignes
		
		Sauve_midi.Enabled = True
		
		' The size is the line count times the bytes per line, plus 10 fixed bytes. Example: 400
		' lines in 29-note mode give 2010.
		If mode42.CheckState = System.Windows.Forms.CheckState.Checked Then
			taille_fich = nb_lignes * 7 + 10
		Else
			taille_fich = nb_lignes * 5 + 10
		End If
		
		' temps_prog is the byte count divided by 200 for the demo piece or by 1800 otherwise,
		' rounded down. With 2010 bytes it is 1, and increment_sec is 400 lines per unit. Below
		' one full unit both are set to 1, which keeps the division away from zero.
		If morceau_demo Then
			temps_prog = CStr(Math.Floor(taille_fich / 200))
		Else
			temps_prog = CStr(Math.Floor(taille_fich / 1800))
		End If
		If Val(temps_prog) <> 0 Then
			increment_sec = nb_lignes / temps_prog
		Else
            temps_prog = 1
            increment_sec = 1
        End If
		Text1.Text = temps_prog
		
		If morceau_demo = False Then
			' With the serial port open, a card is requested, a "Rafraichir" caption goes back to
			' "Programmer" and the button is enabled.
			If SComm1.PortOpen = False Then
                service_message.AppendText(vbCrLf & "Taille requise : " & Str(taille_fich) & " octets")
            Else
                service_message.AppendText(vbCrLf & "Taille requise : " & Str(taille_fich) & " octets. Insérer une carte")
                If programmer.Text = "Rafraichir" Then
                    programmer.Text = "Programmer"
                End If
                programmer.Enabled = True
			End If
        Else
            ' The demo limit of 178 lines is 890 bytes at 5 bytes per line, the maximum named in
            ' the message.
            If nb_lignes <= 178 Then
                service_message.AppendText(vbCrLf & "Taille : " & Str(nb_lignes * 5) & " octets. Cliquer Programmer")
                programmer.Text = "Programmer"
                programmer.Enabled = True
            Else
                service_message.AppendText(vbCrLf & "Morceau trop long (" & Str(nb_lignes * 5) & " octets). Taille max :  890 octets")
                programmer.Enabled = False
            End If

            'est on dans le cas du morceau de démonstration ?
		End If
		
		' The summary is appended to ProCaP.log under the documents folder on file number 7, which
		' is closed at the end.
		FileOpen(7, mesdoc_dir & "\ProCaP II\ProCaP.log", OpenMode.Append)
		PrintLine(7, " ")
		PrintLine(7, "Construction du fichier carte")
		If morceau_demo Then
			If nb_lignes <= 178 Then
				PrintLine(7, " Morceau de démonstration")
			Else
				PrintLine(7, " Morceau de démonstration... mais trop long !")
			End If
		Else
			If mode42.CheckState = System.Windows.Forms.CheckState.Checked Then
				PrintLine(7, " Mode 42 notes")
            Else

                '========================================
                '======= le 24/10/2020 ==================
                '========================================

                If Option32.CheckState = System.Windows.Forms.CheckState.Checked Then
                    PrintLine(7, " Mode 32 notes")
                Else
                    PrintLine(7, " Mode 27/29 notes")
                End If
            End If
            If Form2.DefInstance.Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
                PrintLine(7, " -> avec marques")
            Else
                PrintLine(7, " -> sans marques")
            End If
            If Form2.DefInstance.Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                PrintLine(7, " -> avec bouclage")
            Else
                PrintLine(7, " -> sans bouclage")
            End If
            
        End If
        PrintLine(7, Str(nb_lignes) & " macro-événements ont été créés")
        
        Dim deb_stockage_relais_min As Integer
        ' cumul_duree_relais is divided by 240 and rounded by CInt: 24000 gives 100.
        deb_stockage_relais_min = CInt(cumul_duree_relais * 1 / 240)
        PrintLine(7, " Durée d'action totale normalisée sur 1 relais = " & Str(deb_stockage_relais_min) & " secondes")
        FileClose(7)
    End Sub

    ''' <summary>
    ''' Unlike fichier_carte, each distinct Liste1 line becomes its own record of variable length.
    ''' Records are packed back to back into 7-byte lines whatever the record boundaries, so one
    ''' record can span two lines.
    ''' </summary>
    Private Sub fichier_carte_P_midi()
        ' Construit la table d'evenement cles en mode pseudo_midi
        ' Toutes les instructions sont remplacées par des midi

        Dim date_lue_ref As String = ""
        Dim date_lue As String = ""
        Dim num_piece_lue As Integer = 0
        Dim num_note_midi As Integer
        Dim ligne As String = ""
        Dim valeur_priorite As String = "0"
        Dim delta_date As Double = 0
        Dim valeur_date_lue As Double = 0
        ' The first record's delay is the initial delay converted into ticks; after that,
        ' valeur_ref holds the date of the last written event.
        Dim valeur_ref As Double = Int(Delai_init.Text / Val(Pas_ech.Text))
        Dim prem_ligne As Boolean = True
        Dim rupt_de_serie As Boolean = False
        Dim num_IN As Integer
        Dim num_OFF As Integer


        Dim ligne_tran_seq As String = ""
        Dim ligne_tran_accu As String = ""
        Dim num_oct_machine As Integer = 5
        Dim compteur_octets_groupe As Integer = 0
        Dim compteur_octets_total As Integer = 0

        ' Each Liste_tran line holds 7 bytes in this mode.
        num_oct_machine = 7
        Liste_tran.Items.Clear()
        service_message.AppendText(vbCrLf & "Création du fichier carte pseudo_midi")
        System.Windows.Forms.Application.DoEvents()

        gauge1.Maximum = Liste1.Items.Count()
        gauge1.Value = 0
        gauge1.Refresh()

        ' On the extra pass date_lue keeps the last line and equals date_lue_ref, so nothing is
        ' written; only DoEvents runs.
        For nume_ligne_lue As Double = 0 To Liste1.Items.Count() Step 1
            date_lue_ref = date_lue

            If nume_ligne_lue < Liste1.Items.Count() Then
                date_lue = CStr(Liste1.Items.Item(nume_ligne_lue))
            End If

            ' date_lue holds the whole line here, so only a line identical to the one before it is
            ' skipped.
            If date_lue <> date_lue_ref Then

                valeur_date_lue = Val(date_lue.Substring(0, 7))
                num_piece_lue = CInt(Val(date_lue.Substring(8, 5)))
                ligne = date_lue.Substring(14, 4)
                ' The note byte is 128 plus the field at column 19 minus 1, plus num_OFF rounded
                ' down to a multiple of 16. Example: "03" with 37 gives 128 + 32 + 2 = 162, since
                ' Int floors 37 / 16 to 2. With num_OFF 0 it is 128 plus num_IN alone.
                num_IN = CInt(Val(date_lue.Substring(19, 2)) - 1)
                num_OFF = CInt(Val(date_lue.Substring(22, 3)))
                If num_OFF = 0 Then
                    num_note_midi = 128 + num_IN
                Else
                    num_note_midi = 128 + Int(num_OFF / 16) * 16 + num_IN
                End If


                If prem_ligne = True Then
                    delta_date = valeur_ref
                    prem_ligne = False

                Else
                    delta_date = valeur_date_lue - valeur_ref
                End If


                ' The priority byte is the piece number for a NOOF event and the piece number plus
                ' 128 for any other kind: piece 5 gives 5 or 133.
                If ligne = "NOOF" Then
                    valeur_priorite = num_piece_lue
                Else
                    valeur_priorite = CStr(num_piece_lue + 128)
                End If
                rupt_de_serie = True

                If rupt_de_serie Then
                    ' si il faut au delà de 15 bits pour coder la durée (limité à 32767 valeur ici arbitraire) 
                    Do While delta_date >= 32767
                        ligne_tran_seq = inpout.Val2StrBin(32767, 15)
                        compteur_octets_groupe = compteur_octets_groupe + 2
                        ' The 15-bit value is split into its top 8 bits and a byte with 0 on top
                        ' and the low 7 bits, so 32767 gives FF 7F.
                        ligne_tran_accu = ligne_tran_accu & ligne_tran_seq.Substring(0, 8) & "0" & ligne_tran_seq.Substring(8, 7)

                        ligne_tran_accu = ligne_tran_accu & inpout.Val2StrBin(num_note_midi, 8)
                        compteur_octets_groupe = compteur_octets_groupe + 1

                        ligne_tran_accu = ligne_tran_accu & inpout.Val2StrBin(127, 8)    ' placé arbitrairement à 127 dans tous les cas
                        compteur_octets_groupe = compteur_octets_groupe + 1

                        If num_piece_lue = 2 Then
                            ligne_tran_accu = ligne_tran_accu & inpout.Val2StrBin(0, 8)    'programme
                            ligne_tran_accu = ligne_tran_accu & inpout.Val2StrBin(num_note_midi, 8)    'channel + canal
                            ligne_tran_accu = ligne_tran_accu & inpout.Val2StrBin(num_OFF, 8)    'nume piston
                            compteur_octets_groupe = compteur_octets_groupe + 3
                        End If

                        ' When the group count reaches 7, exactly one 7-byte line leaves and its
                        ' bits are cut from the accumulator. A record is at most 7 bytes and at
                        ' most 6 bytes remain after each check, so one check per record is enough.
                        If compteur_octets_groupe >= num_oct_machine Then
                            Liste_tran.Items.Add(ligne_tran_accu.Substring(0, num_oct_machine * 8))
                            compteur_octets_groupe = compteur_octets_groupe - num_oct_machine
                            compteur_octets_total = compteur_octets_total + num_oct_machine
                            ligne_tran_accu = (ligne_tran_accu.Substring(num_oct_machine * 8, ligne_tran_accu.Length - num_oct_machine * 8))
                        End If
                        valeur_ref = valeur_date_lue
                        rupt_de_serie = False

                        delta_date = delta_date - 32767
                    Loop
                    ' A delay above 127 takes two bytes in the same split form: 300 gives 02 2C,
                    ' since 300 = 2 × 128 + 44. Up to 127, one byte holds the value.
                    If delta_date > 127 Then
                        ligne_tran_seq = inpout.Val2StrBin(CInt(delta_date), 15)
                        compteur_octets_groupe = compteur_octets_groupe + 2

                        ligne_tran_accu = ligne_tran_accu & ligne_tran_seq.Substring(0, 8) & "0" & ligne_tran_seq.Substring(8, 7)
                    Else
                        ligne_tran_seq = inpout.Val2StrBin(CInt(delta_date), 8)
                        ligne_tran_accu = ligne_tran_accu & (ligne_tran_seq)
                        compteur_octets_groupe = compteur_octets_groupe + 1
                    End If

                    ligne_tran_accu = ligne_tran_accu & inpout.Val2StrBin(num_note_midi, 8)
                    compteur_octets_groupe = compteur_octets_groupe + 1

                    ligne_tran_accu = ligne_tran_accu & inpout.Val2StrBin(valeur_priorite, 8)
                    compteur_octets_groupe = compteur_octets_groupe + 1

                    ' A piece 2 record carries three more bytes (0, the note byte again and
                    ' num_OFF), making 6 or 7 bytes instead of 3 or 4.
                    If num_piece_lue = 2 Then
                        ligne_tran_accu = ligne_tran_accu & inpout.Val2StrBin(0, 8)    'programme
                        ligne_tran_accu = ligne_tran_accu & inpout.Val2StrBin(num_note_midi, 8)    'channel + canal
                        ligne_tran_accu = ligne_tran_accu & inpout.Val2StrBin(num_OFF, 8)    'nume piston
                        compteur_octets_groupe = compteur_octets_groupe + 3
                    End If


                    If compteur_octets_groupe >= num_oct_machine Then
                        Liste_tran.Items.Add(ligne_tran_accu.Substring(0, num_oct_machine * 8))
                        compteur_octets_groupe = compteur_octets_groupe - num_oct_machine
                        compteur_octets_total = compteur_octets_total + num_oct_machine
                        ligne_tran_accu = (ligne_tran_accu.Substring(num_oct_machine * 8, ligne_tran_accu.Length - num_oct_machine * 8))
                    End If
                    valeur_ref = valeur_date_lue
                    rupt_de_serie = False
                End If
                gauge1.Value = CInt(nume_ligne_lue)
            End If

            System.Windows.Forms.Application.DoEvents()

        Next nume_ligne_lue

        ' The last partial line is padded with zero bytes up to 7, but compteur_octets_total
        ' counts only real bytes. So 100 bytes give nb_lignes 15 (105 bytes in Liste_tran) and
        ' taille_fich 100.
        If compteur_octets_groupe > 0 Then   'affectation des derniers octets 
            For bourrage_final As Double = compteur_octets_groupe To num_oct_machine - 1 Step 1
                ligne_tran_accu = ligne_tran_accu & "00000000"
            Next bourrage_final
            Liste_tran.Items.Add(ligne_tran_accu)
            compteur_octets_total = compteur_octets_total + compteur_octets_groupe
        End If

        Sauve_midi.Enabled = True

        nb_lignes = CInt(Math.Ceiling(compteur_octets_total / num_oct_machine))

        taille_fich = compteur_octets_total

        ' The time estimate works as in fichier_carte, always with the 1800 divisor and with the
        ' same fallback to 1.
        temps_prog = CStr(Math.Floor(taille_fich / 1800))

        If Val(temps_prog) <> 0 Then
            increment_sec = nb_lignes / temps_prog
        Else
            temps_prog = 1
            increment_sec = 1
        End If
        Text1.Text = temps_prog

        If Not SComm1.PortOpen Then
            service_message.AppendText(vbCrLf & "Taille requise : " & Str(taille_fich) & " octets")
        Else
            service_message.AppendText(vbCrLf & "Taille requise : " & Str(taille_fich) & " octets. Insérer une carte")
            If programmer.Text = "Rafraichir" Then
                programmer.Text = "Programmer"
            End If
            programmer.Enabled = True
        End If
        ' This log also names pseudo-MIDI mode when it is checked and reports a byte total instead
        ' of an event count.
        FileOpen(7, mesdoc_dir & "\ProCaP II\ProCaP.log", OpenMode.Append)
        PrintLine(7, " ")
        PrintLine(7, "Construction du fichier carte")
        If morceau_demo Then
            If nb_lignes <= 178 Then
                PrintLine(7, " Morceau de démonstration")
            Else
                PrintLine(7, " Morceau de démonstration... mais trop long !")
            End If
        Else
            If pseudoMidi.CheckState = System.Windows.Forms.CheckState.Checked Then
                PrintLine(7, " Mode Pseudo midi")
            Else
                If mode42.CheckState = System.Windows.Forms.CheckState.Checked Then
                    PrintLine(7, " Mode 42 notes")
                Else
                    If Option32.CheckState = System.Windows.Forms.CheckState.Checked Then
                        PrintLine(7, " Mode 32 notes")
                    Else
                        PrintLine(7, " Mode 27/29 notes")
                    End If
                End If
            End If
            If Form2.DefInstance.Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
                PrintLine(7, " -> avec marques")
            Else
                PrintLine(7, " -> sans marques")
            End If
            If Form2.DefInstance.Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                PrintLine(7, " -> avec bouclage")
            Else
                PrintLine(7, " -> sans bouclage")
            End If
        End If
        PrintLine(7, Str(taille_fich) & " octets au total")

        Dim deb_stockage_relais_min As Integer
        deb_stockage_relais_min = CInt(cumul_duree_relais * 1 / 240)
        PrintLine(7, " Durée d'action totale normalisée sur 1 relais = " & Str(deb_stockage_relais_min) & " secondes")
        FileClose(7)

    End Sub

    ''' <summary>
    ''' Writes the text from zone_carte to a numbered .dat file under Fichiers_emulateur, then
    ''' appends a line naming that file to Table_titres.txt.
    ''' </summary>
    Private Sub write_file_emul()
        ' ecrit un fichier carte dans le répertoire de l emulateur -----
        ' Gère la numérotation automatique des fichiers dans l'ordre alphabetique des répertoires (1/A, 2/B etc ...)


        Dim nume_fichier_st As String
        Dim nom_fichier As String
        Dim repert_car_1 As String
        Dim c_t As String = ""


        If RepSurSD.Checked Then
            ' Trouve le répertoire ------------------------------
            ' The folders are A to Z: an accented initial goes with its letter, and a title that
            ' starts with no letter gets no emulator file.
            repert_car_1 = Char.ToUpper(CChar(Titre.Text.Normalize(System.Text.NormalizationForm.FormD).Substring(0, 1)))
            ' After ToUpper, codes 65 to 90 are the letters A to Z, the only folders used.
            If Asc(repert_car_1) < 65 Or Asc(repert_car_1) > 90 Then
                service_message.AppendText(vbCrLf & "Pas de fichier émulateur pour " & Titre.Text & " : le titre doit commencer par une lettre")
                Exit Sub
            End If
            nom_repertoire = mesdoc_dir & "\ProCaP II\Fichiers_emulateur\" & repert_car_1

            If System.IO.Directory.Exists(nom_repertoire) = False Then
                System.IO.Directory.CreateDirectory(nom_repertoire)
            End If

            ' Crée le fichier ---------------------------------------------

            numero_fichier_emul = table_num_rep(Asc(repert_car_1) - 65)
            table_num_rep(Asc(repert_car_1) - 65) += 1
            nume_fichier_st = numero_fichier_emul.ToString
            c_t &= nume_fichier_st
            
            Select Case Len(c_t)
                Case 1
                    c_t = "00" & c_t
                Case 2
                    c_t = "0" & c_t

            End Select

            nom_fichier = mesdoc_dir & "\ProCaP II\Fichiers_emulateur\" & repert_car_1 & "\F" & c_t & ".dat"
        Else
            ' Sauve le fichier dans le répertoire racine ------------------
            nume_fichier_st = numero_fichier_emul.ToString
            c_t &= nume_fichier_st
            Select Case Len(c_t)
                Case 1
                    c_t = "000" & c_t
                Case 2
                    c_t = "00" & c_t
                Case 3
                    c_t = "0" & c_t
            End Select

            nom_fichier = mesdoc_dir & "\ProCaP II\Fichiers_emulateur\\F" & c_t & ".dat"

            numero_fichier_emul += 1

        End If


        ' FileOpen in Binary mode does not truncate, so deleting first keeps a shorter new zone
        ' from leaving old bytes at the end.
        If System.IO.File.Exists(nom_fichier) Then
            ' surecriture 
            System.IO.File.Delete(nom_fichier)
        End If

        ' zone_carte fills titre_morceau through ByRef for the title table below; Finally closes
        ' file 33 even if writing fails.
        FileOpen(33, nom_fichier, OpenMode.Binary)
        Dim titre_morceau As String = ""
        Try
            write_string(zone_carte(titre_morceau), 33)
        Finally
            FileClose(33)
        End Try

        ' Each table line holds the file name relative to Fichiers_emulateur, the padded title and
        ' nom_midi_complet.
        If RepSurSD.Checked Then
            FileOpen(44, mesdoc_dir & "\ProCaP II\Fichiers_emulateur\Table_titres.txt", OpenMode.Append)
            PrintLine(44, repert_car_1 & "/F" & c_t & ".dat      " & titre_morceau & "     " & nom_midi_complet)
            FileClose(44)
        Else
            FileOpen(44, mesdoc_dir & "\ProCaP II\Fichiers_emulateur\Table_titres.txt", OpenMode.Append)
            PrintLine(44, "F" & c_t & ".dat      " & titre_morceau & "     " & nom_midi_complet)
            FileClose(44)
        End If
    End Sub

    ''' <summary>
    ''' The bytes of a card zone, as two-digit hex numbers separated by spaces: signature, line
    ''' count, the lines of Liste_tran, the P midi table where it applies, the end block and the
    ''' title (padded, and handed back in titre_morceau).
    ''' </summary>
    Function zone_carte(ByRef titre_morceau As String) As String
        Dim ligne_int As String
        Dim octet_titre As String
        Dim nume_lig As Integer
        Dim relevement_n As Integer
        Dim byte_c(7) As Integer
        Dim oct_c(7) As String
        Dim tampon As String
        Dim zone As String = ""

        ' Création du tampon -------------------------------------------

        ligne_int = ""
        ' The five signature bytes depend on the mode and, in 42-note mode, on P_midi.
        ' relevement_n is the number of bytes taken from each Liste_tran line, 7 or 5, to match
        ' the builders.
        If mode42.CheckState = System.Windows.Forms.CheckState.Checked Then
            If Not P_midi Then
                tampon = "50 50 43 41 50"
            Else
                tampon = "50 50 43 41 6D"
            End If
            relevement_n = 7
        Else
            If Option32.CheckState = System.Windows.Forms.CheckState.Checked Then
                tampon = "50 50 43 61 70"
            Else
                tampon = "50 50 43 61 50"
            End If
            relevement_n = 5
        End If
        zone &= " " & tampon

        ' Relevement du nombre de lignes a 5 chiffres -------------
        If Not P_midi Then
            ' In pseudo-MIDI mode the byte count taille_fich is written instead of the line count.
            ligne_int = Format(nb_lignes, "00000")
        Else
            ligne_int = Format(taille_fich, "00000")
        End If
        ' Each of the five digits is written as its character code: 123 becomes "00123" and then
        ' 30 30 31 32 33.
        For compt_car = 0 To 4 Step 1
            oct_c(compt_car) = Hex(Asc(ligne_int.Substring(compt_car * 1, 1)))
        Next compt_car

        ' ecriture des 5 octets du nombre de ligne ---------------

        tampon = oct_c(0) & " " & oct_c(1) & " " & oct_c(2) & " " & oct_c(3) & " " & oct_c(4)
        zone &= " " & tampon

        ' Copie du fichier carte ---------------------------------------
        While nume_lig < Liste_tran.Items.Count()

            If nume_lig < Liste_tran.Items.Count() Then
                ligne_int = CStr(Liste_tran.Items.Item(nume_lig))
                nume_lig += 1
            End If

            ' convertion binaire -> decimal --------------------------
            For compt_car = 0 To relevement_n - 1 Step 1
                ' Each 8-character binary slice becomes one byte, written as two uppercase hex
                ' digits: "00101100" gives 44, written "2C".
                byte_c(compt_car) = StrBin2Val(ligne_int.Substring(compt_car * 8, 8))
                If byte_c(compt_car) < 16 Then
                    oct_c(compt_car) = "0" & byte_c(compt_car).ToString("X")
                Else
                    oct_c(compt_car) = byte_c(compt_car).ToString("X")
                End If
            Next compt_car

            ' ecriture du fichier ------------------------------------

            If P_midi Or mode42.CheckState = System.Windows.Forms.CheckState.Checked Then
                tampon = oct_c(0) & " " & oct_c(1) & " " & oct_c(2) & " " & oct_c(3) & " " & oct_c(4) & " " & oct_c(5) & " " & oct_c(6)
            Else
                tampon = oct_c(0) & " " & oct_c(1) & " " & oct_c(2) & " " & oct_c(3) & " " & oct_c(4)
            End If
            zone &= " " & tampon

        End While

        ' écriture de la table des priorités midi --------------------------

        If P_midi Then
            ' The program table has 16 channels, and 255 marks a channel with no entry. Each
            ' Liste_prgc item gives a 1-based channel in columns 0 to 4 and a number in columns 6
            ' to 10: channel 3 with 12 sets index 2, written "0C".
            Dim tabl_prgm(15) As Integer
            For compteur2 = 0 To 15 Step 1
                tabl_prgm(compteur2) = 255
            Next compteur2
            Dim Item_lu As String = ""
            Dim valeur_lue As Integer
            Dim num_lu As Integer

            For compteur2 = 0 To Liste_prgc.Items.Count - 1
                Item_lu = CStr(Liste_prgc.Items.Item(compteur2))
                valeur_lue = CInt(Int(Item_lu.Substring(0, 5)))
                num_lu = CInt(Int(Item_lu.Substring(6, 5)))
                tabl_prgm(valeur_lue - 1) = num_lu
            Next compteur2

            ' ecriture des priorités midi --------

            tampon = "50 50 00 00 00 00 00 00 00 00"
            zone &= " " & tampon

            Dim octet_prgm As String
            Dim canal_prgm As Integer
            ' Index 9 is skipped, so 15 program bytes follow the 10-byte block.
            Do Until canal_prgm > 15
                octet_prgm = Hex(tabl_prgm(canal_prgm))
                If Len(octet_prgm) = 1 Then
                    octet_prgm = "0" & octet_prgm
                End If

                zone &= " " & octet_prgm

                canal_prgm += 1
                If canal_prgm = 9 Then canal_prgm = 10
            Loop
        End If

        ' This fixed 10-byte block closes the zone before the title.
        tampon = "50 50 00 00 00 00 00 00 00 00"
        zone &= " " & tampon

        '  traitement du titre du morceau

        titre_morceau = Titre.Text
        Dim lg_titre As Integer

        ' A title shorter than 10 characters gets spaces up to 11 characters (4 letters get 7
        ' spaces), and only the first 10 are written. A longer title is cut to 10 in the zone,
        ' while titre_morceau keeps the full text.
        If Len(titre_morceau) < 10 Then
            lg_titre = Len(titre_morceau)
            For compt_car = lg_titre To 10
                titre_morceau = titre_morceau & " "
            Next compt_car
        End If


        For compt_car = 0 To 9 Step 1
            ' Each character is written as its code in hex; no leading zero is added here.
            octet_titre = Hex(Asc(titre_morceau.Substring(compt_car, 1)))
            zone &= " " & octet_titre
        Next compt_car


        ' Drops the leading space that the first append put before the signature.
        Return zone.Substring(1)
    End Function
    ''' <summary>
    ''' Opens Form8 30 pixels right of and 30 pixels above this form.
    ''' </summary>
    Public Sub traite_midi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles traite_midi.Click
        Dim leftpos As Integer = Me.Location.X + 30
        Dim toppos As Integer = Me.Location.Y - 30

        Form8.DefInstance.Location = New Point(leftpos, toppos)
        Form8.DefInstance.Show()
    End Sub

    ''' <summary>
    ''' Opens Form2 at the same offset; its Check1 and Check2 are read by the builders for the first
    ''' delay and for the log.
    ''' </summary>
    Public Sub option32N_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles option32N.Click
        Dim leftpos As Integer = Me.Location.X + 30
        Dim toppos As Integer = Me.Location.Y - 30

        Form2.DefInstance.Location = New Point(leftpos, toppos)
        Form2.DefInstance.Show()
    End Sub

    Private Sub choixa_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles choixa.CheckStateChanged
        ' Skipped during form setup so that states set there don't flip each other.
        If isInitializingComponent Then
            Exit Sub
        End If
        ' Keeps choixb opposite to choixa, so exactly one of the two is checked after each change.
        If choixa.CheckState = System.Windows.Forms.CheckState.Checked Then
            choixb.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            choixb.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub
End Class
