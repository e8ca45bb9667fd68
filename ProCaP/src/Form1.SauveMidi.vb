' Saves the data held in Liste_tran as Standard MIDI files, and handles serial reception and a few
' form events. Sauve_midi_Click runs one of two exporters. Sauve_Imidi turns each record's row of
' 0/1 positions into note on and note off events of a single track. Sauve_pmidi decodes a byte
' stream into per-channel records, sorts them and writes one track per channel. Both write through
' write_string, which keeps the shared counters ad_fich_midi and nb_oct_midi, then rewrite each
' track's length bytes through write_string_nb_oct, with file number 13 open for the whole save;
' SComm1_OnComm turns received characters into shared flags and data fields.
Option Compare Text
#Region "Imports statements"
Option Strict Off
Option Explicit On
imports VB = Microsoft.VisualBasic
imports AxSCommLib
imports System.ComponentModel
imports System
#End Region

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region "Déclarations des variables"

	'Variables pour le fichier midi
#End Region

#Region "choixb_CheckStateChanged"
	''' <summary>
	''' Keeps choixa opposite to choixb, so that only one of the two is checked; changes made while
	''' the form is being built are ignored.
	''' </summary>
	Private Sub choixb_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles choixb.CheckStateChanged
		If isInitializingComponent Then
			Exit Sub
		End If
		If choixb.CheckState = System.Windows.Forms.CheckState.Checked Then
			choixa.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			choixa.CheckState = System.Windows.Forms.CheckState.Checked
		End If
	End Sub

#End Region

#Region "SComm1_OnComm"
	Private Sub SComm1_OnComm(eventSender As Object, eventArgs As EventArgs) Handles SComm1.OnComm

		' Only receive events are handled; any other serial event leaves every flag as it was.
		If SComm1.CommEvent <> SCommLib.EVENTTYPES.comEvReceive Then
			Exit Sub
		End If
		' Outside card reading, each reception first clears all acknowledge flags and ret_num, so
		' that only the last character read is described by them.
		If lect_carte = False Then
			Dim cc As Char
			cc = vbNullChar
			ack = False
			ack1 = False
			ack2 = False
			ack3 = False
			ack4 = False
			ack5 = False
			ret_num = False
			cc = SComm1.Input

			' Unless num_only is set, the letters A to F set ack through ack5 and any other
			' character is data; with num_only every character, letters included, goes to
			' ret_data.
			If num_only = False Then
				If cc = "A" Then
					ack = True
				ElseIf cc = "B" Then 
					ack1 = True
				ElseIf cc = "C" Then 
					ack2 = True
				ElseIf cc = "D" Then 
					ack3 = True
				ElseIf cc = "E" Then 
					ack4 = True
				ElseIf cc = "F" Then 
					ack5 = True
				Else
					ret_data = cc
					ret_num = True
				End If
			Else
				ret_data = cc
				ret_num = True
			End If
		Else
			' During card reading only the first reception is kept, and later ones are dropped
			' while ack_read stays True; copie_42 or copie_pmidi makes sdata_read7 the target.
			If ack_read = False Then

				If copie_42 <> False Or copie_pmidi <> False Then
					sdata_read7 = SComm1.Input
				Else
					sdata_read = SComm1.Input
				End If

				ack_read = True
			End If
		End If
	End Sub

#End Region

#Region "Sauve_Imidi"
	''' <summary>
	''' Exports Liste_tran as a one-track MIDI file. Each record holds a duration and a row of 0/1
	''' positions. A position that differs from the previous record gives a note on (1) or a note
	''' off (0), so a note sounds for as long as its position stays at 1.
	''' </summary>
	Sub Sauve_Imidi()
		Dim i As Integer
		Dim duree As Double
		Dim duree_org As Double
		Dim delta_orgue As Double
		Dim temp As String
		Dim contenu_tran As String
		Dim nom_f_midi As String
        Dim num_dernier_enrg As String
		Dim s1 As String
		Dim ms1 As String
		Dim doubd As String
		Dim pos_saut As Integer


		temp = ""
		nom_f_midi = ""
		contenu_tran = ""

		SaveFileDialog1.Filter = "Fichiers midi (*.mid)|*.mid|Tous les fichiers (*.*)|*.*"
		SaveFileDialog1.FilterIndex = 1
		SaveFileDialog1.Title = "Sauver le fichier Midi sous..."
		SaveFileDialog1.FileName = Titre.Text & "_PPCaP.mid"
		Dim mondialogue As DialogResult
		mondialogue = SaveFileDialog1.ShowDialog()
		' Cancelling the dialog writes nothing and leaves file 13 unopened.
		If mondialogue = System.Windows.Forms.DialogResult.OK Then
			nom_f_midi = SaveFileDialog1.FileName
			FileOpen(13, nom_f_midi, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
			' Starting at zero makes ad_fich_midi equal the file's byte count as writing goes on;
			' write_string_nb_oct uses it to find the last four bytes.
			ad_fich_midi = 0
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			Dim decal As Integer
			' decal is the first position compared: 1 in the 32-position layout and 4 otherwise,
			' so in the other layout positions 1 to 3 never give events.
			If Option32.CheckState = System.Windows.Forms.CheckState.Checked Then
				decal = 1
			Else
				decal = 4
			End If
			Dim num_bouton As Double
			temp = ""
			Dim masque_neutre As String
			Dim masque_precedent As String
			masque_neutre = New String("0"c, 48)
			masque_precedent = "000000000000000000000000000000000000000000000000"

			'################################# DEBUT entete fichier midi ########################################
			Dim bits As String
			Dim valtotab As String
			' Header chunk with format 1 and one track, followed by division 0x0078, i.e. 120
			' ticks per quarter note.
			bits = "4D 54 68 64 00 00 00 06 00 01 00 01"
			Call write_string(bits, 13)
			bits = "00 78"
			Call write_string(bits, 13)
			bits = "4D 54 72 6B"
			Call write_string(bits, 13)
			' These four length bytes are overwritten at byte position 19 once the track is
			' complete; nb_oct_midi is cleared after them, so the count covers only the track
			' data.
			bits = "00 00 00 00"
			Call write_string(bits, 13)
			nb_oct_midi = 0
			bits = "00 FF 03 05 50 50 43 61 50"
			Call write_string(bits, 13)
			bits = "00 C0 4F"
			Call write_string(bits, 13)
			bits = "00 FF 58 04 04 02 18 08"
			Call write_string(bits, 13)
			' Tempo meta event of 0x07A120, which is 500000 microseconds per quarter note.
			bits = "00 FF 51 03 07 A1 20"
			Call write_string(bits, 13)
			'############################################ FIN entete fichier midi #################################################

            delta_orgue = 0.0
			i = 0

			Dim fin As Integer

			While i < Liste_tran.Items.Count
				num_dernier_enrg = Liste_tran.Items(i)
				If decal = 4 Then
					' In this layout the first 11 characters are the duration in binary, e.g.
					' "00000101100" is 44 ticks.
					bits = num_dernier_enrg.Substring(0, 11)
					duree_org = inpout.StrBin2Val(bits) + delta_orgue
				Else
					bits = num_dernier_enrg.Substring(1, 7)
					duree_org = inpout.StrBin2Val(bits)
					' In the 32-position layout the first character flags a duration scaled by 16;
					' the carried delay is already in ticks.
					If Val(num_dernier_enrg.Substring(0, 1)) = 1.0# Then
						duree_org = duree_org * 16.0
					End If
					duree_org = duree_org + delta_orgue
				End If

				' valtotab is the duration as 21 binary digits, read below as three groups of
				' seven for the variable-length delta.
				valtotab = inpout.Val2StrBin(CInt(duree_org), 21)
				' Delta times up to 127 take one byte. Above that, two bytes: the high 7 of 14
				' bits with the top bit set, then the low 7 bits. Example: 300 gives "82 2C".
				' Above 16383 a third leading byte holds the top 7 of 21 bits.
				If duree_org <= 127.0 Then

					temp = CInt(duree_org).ToString("X")
					If Len(temp) = 1 Then temp = "0" & temp

				Else

					bits = "1" & valtotab.Substring(7, 7)
					s1 = inpout.StrBin2Val(bits).ToString("X")

					bits = valtotab.Substring(14, 7)
					ms1 = inpout.StrBin2Val(bits).ToString("X")

					If Len(ms1) = 1 Then ms1 = "0" & ms1

					temp = s1 & " " & ms1
					If duree_org > 16383.0 Then temp = inpout.StrBin2Val("1" & valtotab.Substring(0, 7)).ToString("X") & " " & temp
				End If

				' Records carry 48 positions from character 8 onward in the 42 mode or for
				' copie_42 and copie_pmidi data, and 32 positions otherwise.
				If mode42.CheckState = System.Windows.Forms.CheckState.Checked Or copie_42 Or copie_pmidi Then
					contenu_tran = num_dernier_enrg.Substring(8, 48)
					fin = 48
				Else
					contenu_tran = num_dernier_enrg.Substring(8, 32)
					fin = 32
				End If


				duree = 0
				For pos_saut = decal To fin
					If contenu_tran.Substring(pos_saut - 1, 1) <> masque_precedent.Substring(pos_saut - 1, 1) Then
						' Positions are numbered from the right: position pos_saut uses entry fin
						' - pos_saut of inpout.numeros_midi_orgue as its note number.
						num_bouton = inpout.numeros_midi_orgue(fin - pos_saut)
						If contenu_tran.Substring(pos_saut - 1, 1) = 1 Then
							' Note on uses velocity 0x60 and note off velocity 0, both with status
							' low nibble 0, the first channel.
							piste = temp & " 90 " & CInt(num_bouton).ToString("X") & " 60"
						Else
							piste = temp & " 80 " & CInt(num_bouton).ToString("X") & " 00"
						End If

						' Only the first event of a record carries the delay; the others in the
						' same record follow with a delta of 0.
						temp = "00"

						Call write_string(piste, 13)

						' Once an event is written, the carried delay has been used up.
						delta_orgue = 0.0

					Else
						duree = duree + 1
					End If


				Next pos_saut
				' A record with no change writes nothing, so its duration, which already includes
				' any carried delay, passes to the next record. Example: records of 50, 50 and 30
				' ticks, with a change only in the last, give a single delta of 130.
				If duree = fin - decal + 1 Then
					delta_orgue = duree_org
				End If
				masque_precedent = contenu_tran

				' This test is always true inside the loop, so i advances by one for each record.
				If i < Liste_tran.Items.Count Then

					i = i + 1
				End If
				' Lets the window repaint and take input during a long export.
				System.Windows.Forms.Application.DoEvents()
			End While
			'#################################################################### FIN DE FICHIER MIDI ###########################################
			bits = "00 FF 2F 00"
			Call write_string(bits, 13)
			ms1 = ""
			doubd = ""

			ms1 = ""
			doubd = ""
			' The track length becomes eight hex digits split into four byte pairs: 300 bytes
			' gives "0000012C", then "00 00 01 2C ".
			ms1 = "00000000" & nb_oct_midi.ToString("X")
			ms1 = ms1.Substring(Math.Max(ms1.Length - 8, 0))


			' The fifth pass (i = 9) adds an empty pair plus a space, and the last character is
			' trimmed afterward; the space that remains gives no byte in write_string_nb_oct.
			For i = 1 To 9 Step 2
				doubd = doubd & ms1.Substring(i - 1, Math.Min(2, ms1.Length - (i - 1))) & " "

			Next i
			doubd = doubd.Substring(0, Math.Min(Len(doubd) - 1, doubd.Length))
			' Position 19 is the first byte after the 14-byte header and the four-byte track tag,
			' counting file positions from 1.
			Call write_string_nb_oct(doubd, 13, 19)

			FileClose(13)
			FileClose(12)
			Me.Cursor = System.Windows.Forms.Cursors.Default
			service_message.AppendText(vbCrLf & "Sauvegarde midi terminée")
		End If
	End Sub

#End Region

#Region "Sauve_midi_Click"
	''' <summary>
	''' P_midi selects which of the two exporters runs.
	''' </summary>
	Sub Sauve_midi_Click(eventSender As Object, eventArgs As EventArgs) Handles Sauve_midi.Click
		' File 13 is closed even when the save fails, so that the next one can open it.
		Try
			If P_midi = False Then
				Sauve_Imidi()
			Else
				Sauve_pmidi()
			End If
		Finally
			FileClose(13)
		End Try

	End Sub
#End Region

#Region "write_string"
	''' <summary>
	''' Takes hex byte pairs separated by single spaces, e.g. "00 FF 2F 00", reads two characters at
	''' every third one and writes each value at the current file position. Every byte advances
	''' ad_fich_midi and nb_oct_midi, and the length rewriting depends on both.
	''' </summary>
	Sub write_string(ByRef chaine As String, ByRef nfich As Integer)
		' Ecrit la chaine ou le nombre spécifié en paramètre 
		' Orienté Windows version Midi format
        Dim bb As Char
        Dim ll, i As Integer
        Dim sost As String
        ll = Len(chaine)
        For i = 1 To ll Step 3
            sost = chaine.Substring((i - 1), 2)
            bb = Chr(inpout.dec(sost))
            FilePut(nfich, bb)
            ad_fich_midi += 1
            nb_oct_midi += 1
        Next i
    End Sub

#End Region

#Region "write_string_nb_oct"
    ''' <summary>
    ''' Writes the pairs of chaine at byte position ad instead of the current position, advancing
    ''' ad. ad and chaine are ByRef, so a variable passed in, such as ad_longueur_track, is changed,
    ''' and the caller's string ends as the end-of-track bytes.
    ''' </summary>
    Sub write_string_nb_oct(ByRef chaine As String, ByRef nfich As Integer, ByRef ad As Integer)
        Dim ll, i As Integer
        Dim sost As String
        ll = Len(chaine)
        For i = 1 To ll Step 3
            sost = chaine.Substring((i - 1), 2)
            car = Chr(inpout.dec(sost))
            FilePut(nfich, car, ad)
            ad += 1
        Next i
        'ajout du postfixe meta 
        chaine = "00 FF 2F 00"
        ' The end-of-track bytes are then written again over the last four bytes of the file,
        ' found from ad_fich_midi, so ad_fich_midi must match the number of bytes written.
        ad = ad_fich_midi - 3
        ll = Len(chaine)
        For i = 1 To ll Step 3
            sost = chaine.Substring((i - 1), 2)
            car = Chr(inpout.dec(sost))
            FilePut(nfich, car, ad)
            ad += 1
        Next i
    End Sub

#End Region

#Region "Form_KeyDown"
	Private Sub Form_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		' KeyData keeps the modifier flags above bit 16, so dividing by 0x10000 leaves them in
		' Shift; 4 is the Alt flag.
		Dim Shift As Integer = eventArgs.KeyData / &H10000

		' The comparison yields True (-1), so the And keeps bit 4 only when Alt is down and the
		' key is R. Alt+R shows cumul_duree_relais divided by 240 and truncated.
		If (Shift And 4 And (eventArgs.KeyCode = Keys.R)) Then
			Dim mondialogue As DialogResult
			mondialogue = System.Windows.Forms.MessageBox.Show("Durée d'action totale ramenée à 1 relais = " & Str(Int(cumul_duree_relais / 240)) & " secondes" & vbCrLf, Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK)
		End If

		' Alt+T runs prog_titre, flashes the title box, reads the titles again and reports the one
		' for the side that choixa selects.
		If (Shift And 4 And (KeyCode = Keys.T)) Then
			prog_titre()
			Titre.BackColor = System.Drawing.SystemColors.InactiveCaption
			inpout.wait(200)
			Titre.BackColor = System.Drawing.SystemColors.Window
            demande_titres()
            If choixa.CheckState = System.Windows.Forms.CheckState.Checked Then
                service_message.AppendText(vbCrLf & "Modification du titre de A effectuée : " & Titre_A_lu)
            Else
                service_message.AppendText(vbCrLf & "Modification du titre de B effectuée : " & Titre_B_lu)
            End If
        End If

		' Marks the event handled only when there is no key code.
		eventArgs.Handled = (KeyCode = 0)

	End Sub

#End Region

#Region "Sauve_pmidi"

	''' <summary>
	''' Multi-track export. A byte stream is decoded into text records, which are sorted so that
	''' each channel's records are together and in time order. Each channel then becomes one track
	''' with its own program.
	''' </summary>
	Sub Sauve_pmidi()
		Dim temp As String
		Dim dltan As String
		Dim nom_f_midi As String
		Dim num_dernier_enrg As String
		Dim dans_orgue As Boolean
		SaveFileDialog1.Filter = "Fichiers midi (*.mid)|*.mid|Tous les fichiers (*.*)|*.*"
		SaveFileDialog1.FilterIndex = 1
		SaveFileDialog1.Title = "Sauver le fichier Midi sous..."
		SaveFileDialog1.FileName = Titre.Text & "_PPCaP_PM.mid"
		nom_f_midi = ""
		num_dernier_enrg = ""
		dans_orgue = False

		Dim mondialogue As DialogResult
		mondialogue = SaveFileDialog1.ShowDialog()
		If mondialogue = System.Windows.Forms.DialogResult.OK Then
			Dim i As Integer
			Dim dernier_ench As Boolean
			Dim tablo() As String
			Dim valext As String
			Dim decalage_lect, vtype, c42_en_cours As Integer
			Dim decalage, decalage_en_cours As Double
			Dim ms, msld, bits, num_str, bin_tran As String
			Dim marqueur_t5 As Integer
			Dim num_piece As String
			Dim reprise_apres23, valident, dans_block_apres23 As Boolean
			Dim cbarres() As String
			Dim orguestn As String
			Dim marge As Integer
			Dim valfield As String
			' Liste_tran serves as the scratch list below: the card lines are kept and put back at the end.
			Dim lignes_carte(Liste_tran.Items.Count - 1) As Object
			Liste_tran.Items.CopyTo(lignes_carte, 0)
			'##########Ecriture du fichier M2PC à l'écran : 5 codes sur 5 colonnes ####################
			nom_f_midi = SaveFileDialog1.FileName
			' From here on file 13 is open, and Sauve_midi_Click closes it if anything below
			' fails.
			FileOpen(13, nom_f_midi, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

			Liste1.Items.Clear()
			Liste1.Sorted = False
			i = 0
			gauge1.Maximum = Liste_tran.Items.Count
			gauge1.Value = 0
			gauge1.Refresh()
			service_message.AppendText(vbCrLf & "Mise en forme des données")
			Do While i < Liste_tran.Items.Count
				num_dernier_enrg = Liste_tran.Items(i)
                ' Each line gives 7 entries of 8 binary digits, one per byte, so every line needs
                ' at least 56 characters.
                For j As Integer = 0 To 6
                    Liste1.Items.Add(num_dernier_enrg.Substring(j * 8, 8))
				Next
				i = i + 1
				gauge1.Value = i

			Loop
			'a d'arrivee on a une ligne où datas de 10 bits xxxxxxxx yy
			i = 0
			reprise_apres23 = True
			ReDim tablo(4)
			ReDim cbarres(16)
			dernier_ench = False

			Liste_tran.Items.Clear()
			Liste_tran.Sorted = True
			gauge1.Maximum = taille_fich
			gauge1.Value = 0
			gauge1.Refresh()
			service_message.AppendText(vbCrLf & "Extraction des pistes")
			' taille_fich is taken as the number of byte entries to decode from Liste1.
			Do While i < taille_fich

				Try
					' Near the end fewer than four entries remain; the failed read is ignored and
					' tablo keeps entries from the previous group.
					For j As Integer = 0 To 3
						tablo(j) = Liste1.Items(i + j)
					Next j
				Catch
				End Try

				' A set top bit in the second byte means a 3-byte group with a one-byte time step.
				' Otherwise the first two bytes give a 14-bit step, and the group takes 4 bytes.
				If tablo(1).Substring(0, 1) = "1" Then
					' In the event byte, bits 1 to 3 give the level dltan (0 to 7) and bits 4 to 7
					' give the channel.
					marqueur_t5 = decalage_lect + inpout.StrBin2Val(tablo(0))
					temp = Format$(marqueur_t5, "000000") & " "
					bin_tran = tablo(1).Substring(1, 3)
					dltan = Format$(inpout.StrBin2Val(bin_tran), "0") & " "
					bin_tran = tablo(1).Substring(4, 4)
					orguestn = Format$(inpout.StrBin2Val(bin_tran), "00") & " "
					bin_tran = tablo(2).Substring(1, 7)
					num_piece = Format$(inpout.StrBin2Val(bin_tran), "000") & " "
					If tablo(2).Substring(0, 1) = 1 Then
						valext = "ON"
					Else
						valext = "OF"
					End If
					i = i + 3
				Else
					' Example: first bytes 00000010 and 00000101 add 2 * 128 + 5 = 261 to the
					' previous time.
					marqueur_t5 = decalage_lect + inpout.StrBin2Val(tablo(0)) * 128 + inpout.StrBin2Val(tablo(1))
					temp = Format$(marqueur_t5, "000000") & " "
					bin_tran = tablo(2).Substring(1, 3)
					dltan = Format$(inpout.StrBin2Val(bin_tran), "0") & " "
					bin_tran = tablo(2).Substring(4, 4)
					orguestn = Format$(inpout.StrBin2Val(bin_tran), "00") & " "
					bin_tran = tablo(3).Substring(1, 7)
					num_piece = Format$(inpout.StrBin2Val(bin_tran), "000") & " "
					If tablo(3).Substring(0, 1) = 1 Then
						valext = "ON"
					Else
						valext = "OF"
					End If
					i = i + 4
				End If


				' Note number 2 is not stored: it flags that the next zero-step group read in the
				' inner loop holds a program number and becomes a PC record.
				If num_piece = 2 Then
					dans_orgue = True
				Else
					' Record layout: channel (2 digits), time (6), level (1) and note (3), then
					' ON, OF or PC, separated by spaces. The fixed widths let the sorted list
					' order records by channel and then by time, and they give the offsets read
					' when writing.
					Liste_tran.Items.Add(orguestn & temp & dltan & num_piece & valext)
				End If
				' Following 3-byte groups whose first byte is zero share the same time stamp; fewer
				' than three bytes left in the list make no group.
				Do While reprise_apres23 And (i < taille_fich) And (i + 2 < Liste1.Items.Count)

					For j As Integer = 0 To 2
						tablo(j) = Liste1.Items(i + j)
					Next j

					If (inpout.StrBin2Val(tablo(0)) = 0) Then
						bin_tran = tablo(1).Substring(1, 3)
						dltan = Format$(inpout.StrBin2Val(bin_tran), "0") & " "
						bin_tran = tablo(1).Substring(4, 4)
						orguestn = Format$(inpout.StrBin2Val(bin_tran), "00") & " "
						bin_tran = tablo(2).Substring(1, 7)
						num_piece = Format$(inpout.StrBin2Val(bin_tran), "000") & " "
						If tablo(2).Substring(0, 1) = 1 Then
							valext = "ON"
						Else
							valext = "OF"
						End If
						If dans_orgue Then
							valext = "PC"
							dans_orgue = False
							Liste_tran.Items.Add(orguestn & temp & dltan & num_piece & valext)
						Else
							If num_piece = 2 Then
								dans_orgue = True
							Else
								Liste_tran.Items.Add(orguestn & temp & dltan & num_piece & valext)
							End If
						End If
						i = i + 3
					Else
						reprise_apres23 = False
					End If

				Loop

				' Time steps add up: the next group's time starts from this one.
				decalage_lect = marqueur_t5
				gauge1.Value = Math.Min(i, gauge1.Maximum)
				reprise_apres23 = True

			Loop


			' Each entry gives a 1-based channel in characters 3-4 and a decimal program in
			' characters 8-10: "00001 00078" stores hex "4E" in cbarres(0). An empty list gets
			' that one entry.
			If Liste_prgc.Items.Count = 0 Then Liste_prgc.Items.Add("00001 00078")
			For i = 0 To Liste_prgc.Items.Count - 1
				msld = Liste_prgc.Items(i)
                ms = Hex(CInt(msld.Substring(8, 3)))
				If ms.Length = 1 Then ms = "0" & ms
                vtype = CInt(msld.Substring(3, 2)) - 1

                cbarres(vtype) = ms
			Next i
            'Ecriture de l'entete midi
            '#########################################
			bits = "4D 54 68 64 00 00 00 06 00 01"
			Call write_string(bits, 13)
			temp = "00 FF"
			Call write_string(temp, 13)
			bits = "00 78"
			Call write_string(bits, 13)
            Dim type_midi As String
            ' Sets the byte count to the 14 header bytes just written, whatever value earlier
            ' saves left in it.
            ad_fich_midi = 14
            Dim valcval, valvel As String
            Dim valbin, octet1, octet2 As String
            Dim dcdvt As Double

            vtype = 0
            ' 16 matches no record's channel, so the first record always opens a track.
            c42_en_cours = 16
            valident = True
            dans_block_apres23 = False
            Dim valdecal654 As Double
            gauge1.Maximum = Liste_tran.Items.Count
            gauge1.Value = 0
            gauge1.Refresh()
            service_message.AppendText(vbCrLf & "Ecriture du fichier")
			i = 0
			Do While i < Liste_tran.Items.Count

				num_dernier_enrg = Liste_tran.Items(i)

				vtype = CInt(num_dernier_enrg.Substring(0, 2))

				valfield = (num_dernier_enrg.Substring(12, 3))
				valext = num_dernier_enrg.Substring(16, 2)

				' ON and OF become note on and note off status bytes for the record's channel; PC
				' is kept for the program change case below.
				If valext = "ON" Then valext = " 9" & Hex(vtype) & " "
				If valext = "OF" Then valext = " 8" & Hex(vtype) & " "
				dcdvt = CInt(num_dernier_enrg.Substring(10, 1))
				' Level 0 gives value 0, and any other level n gives 16n + 15, e.g. 3 gives 0x3F
				' and 7 gives 0x7F.
				If dcdvt = 0.0# Then
					valvel = " 00"
				Else
					valvel = (CInt(dcdvt * 16.0#) + 15).ToString("X")
					If Len(valvel) = 1 Then
						valvel = " 0" & valvel
					Else
						valvel = " " & valvel
					End If
				End If
				' A new channel closes the open track (skipped for the first, while valident is
				' True), counts one track in marge and opens the next with its program from
				' cbarres. Channel index 9 always gets program 0.
				If Not vtype = c42_en_cours Then

					marge = marge + 1
					' Times restart at zero, so the new track's first delta is measured from the
					' start of that track.
					If valident = False Then
						decalage = 0.0#
						decalage_en_cours = 0.0#
						valdecal654 = 0.0#
					End If
					Call fin_piste(valident, vtype)
					valident = False

					If Not vtype = 9 Then
						If cbarres(vtype) = "" Then
							Call entete_piste(vtype, "00")
						Else
							Call entete_piste(vtype, cbarres(vtype))
						End If
					Else
						Call entete_piste(9, "00")
					End If
					dernier_ench = True
				End If

				decalage_en_cours = decalage
				decalage = CInt(num_dernier_enrg.Substring(3, 6))
				' The delta from the previous record is encoded with variable length from 16
				' binary digits, e.g. 300 gives "82 2C"; above 16383 the top two bits lead as 0x80
				' plus their value.
				valdecal654 = decalage - decalage_en_cours

				valbin = inpout.Val2StrBin(CInt(valdecal654), 16)
				If valdecal654 <= 127.0 Then
					valcval = CInt(valdecal654).ToString("X")
					If Len(valcval) = 1 Then valcval = "0" & valcval
				ElseIf valdecal654 <= 16383.0# Then
					bits = "1" & valbin.Substring(2, 7)
					octet1 = inpout.StrBin2Val(bits).ToString("X")
					bits = valbin.Substring(9, 7)
					octet2 = inpout.StrBin2Val(bits).ToString("X")
					If Len(octet2) = 1 Then octet2 = "0" & octet2
					valcval = octet1 & " " & octet2
				Else
					bits = valbin.Substring(0, 2)
					type_midi = inpout.StrBin2Val(bits).ToString("X")
					bits = "1" & valbin.Substring(2, 7)
					octet1 = inpout.StrBin2Val(bits).ToString("X")
					bits = valbin.Substring(9, 7)
					octet2 = inpout.StrBin2Val(bits).ToString("X")
					If Len(octet2) = 1 Then octet2 = "0" & octet2
					valcval = "8" & type_midi & " " & octet1 & " " & octet2
				End If
				'############################## VALEUR DE TOUCHE #########################
				c42_en_cours = vtype
                num_str = CInt(valfield).ToString("X")
                If Len(num_str) = 1 Then num_str = "0" & num_str
				'############################ Fin valeur de touche #########################

                If valext <> "PC" Then
                    ' Note field 0 gives controller 7 (channel volume) and 1 gives controller 91
                    ' (0x5B), both with the level as their value; any other note gives note on or
                    ' off with the level as velocity.
                    If CInt(valfield) = 0 Then
                        piste = valcval & " B" & Hex(vtype) & " 07" & valvel
                    ElseIf CInt(valfield) = 1 Then
                        piste = valcval & " B" & Hex(vtype) & " 5B" & valvel
                    Else
                        piste = valcval & valext & num_str & valvel
                    End If

                End If
                ' A program change carries no second data byte.
                If valext = "PC" Then
                    piste = valcval & " C" & Hex(vtype) & " " & num_str
                End If
                '# /wt m2pc

                Call write_string(piste, 13)


                i = i + 1
				gauge1.Value = i

			Loop

			' Closes the last track.
			Call fin_piste(False, vtype)

			' Puts marge in byte 12, the low byte of the header's track count; marge starts at 0
			' as a local Integer.
			car = Chr(marge)
                FilePut(13, car, 12)


                FileClose(13)

                Me.Cursor = System.Windows.Forms.Cursors.Default

                service_message.AppendText(vbCrLf & "Sauvegarde midi terminée")

                ' Restores the lists, so that Liste_tran holds the card lines again, unsorted.
                Liste1.Items.Clear()
			Liste1.Sorted = True
			Liste_tran.Items.Clear()
			Liste_tran.Sorted = False
			Liste_tran.Items.AddRange(lignes_carte)

		End If
	End Sub

#End Region

#Region "entete_piste"
	''' <summary>
	''' Starts a track: the chunk tag, then length bytes whose 1-based position is kept in
	''' ad_longueur_track for fin_piste to overwrite, then name, time signature, tempo and program
	''' change on channel canal. nb_oct_midi restarts after the length bytes, so it counts only this
	''' track.
	''' </summary>
	Sub entete_piste(ByVal canal As Integer, ByVal instru As String)
		Dim temp As String
		Dim bits As String
		bits = "4D 54 72 6B"
		Call write_string(bits, 13)


		ad_longueur_track = ad_fich_midi + 1 'adresse du mot de longueur de track
		bits = "AA BB CC DD"
		Call write_string(bits, 13)

		nb_oct_midi = 0 'ajout entete track
		' The last two name bytes are the ASCII digits of canal + 1, padded to two: canal 2 gives
		' "30 33" (03) and canal 11 gives "31 32" (12).
		If canal + 1 <= 9 Then
            temp = "30 " & (30 + (canal + 1)).ToString
        Else
            temp = "31 " & (30 + (canal + 1 - 10)).ToString
        End If
        bits = "00 FF 03 08 50 69 73 74 65 20 " & temp
        Call write_string(bits, 13)
        bits = "00 FF 58 04 04 02 18 08"
		Call write_string(bits, 13)
        bits = "00 FF 51 03 07 A1 20"
        Call write_string(bits, 13)
        ' The track's instrument: a program change to instru on its channel.
        bits = "00 C" & Hex(canal) & " " & instru
        Call write_string(bits, 13)
    End Sub

#End Region

#Region "fin_piste"
    ''' <summary>
    ''' When first_track is False, closes the current track: writes end of track and overwrites the
    ''' length at ad_longueur_track with nb_oct_midi as four big-endian bytes, as Sauve_Imidi does.
    ''' When it is True, nothing is written, as no track is open yet.
    ''' </summary>
    Sub fin_piste(ByRef first_track As Boolean, ByRef can As Integer)
		Dim bits As String
		Dim dltan As String
		Dim ms1 As String
		Dim i As Integer

		If first_track = False Then

			bits = "00 FF 2F 00"
			Call write_string(bits, 13)


			ms1 = ""
			dltan = ""

			ms1 = ""
			dltan = ""
			ms1 = "00000000" & nb_oct_midi.ToString("X")
			ms1 = ms1.Substring(Math.Max(ms1.Length - 8, 0))


			For i = 1 To 9 Step 2
				dltan = dltan & ms1.Substring(i - 1, Math.Min(2, ms1.Length - (i - 1))) & " "

			Next i
			dltan = dltan.Substring(0, Math.Min(Len(dltan) - 1, dltan.Length))
			Call write_string_nb_oct(dltan, 13, ad_longueur_track)
		End If
	End Sub

#End Region

#Region "Form_FormClosing"
	Private Sub Form_FormClosing(eventSender As Object, eventArgs As FormClosingEventArgs) Handles Me.FormClosing
		' Any change that quitter_Click makes to eventArgs.Cancel is overwritten with the value
		' read before the call.
		Dim Cancel As Integer = IIf(eventArgs.Cancel, 1, 0)
		Dim CloseReason As Integer = eventArgs.CloseReason
		Call quitter_Click(quitter, New System.EventArgs())
		eventArgs.Cancel = (Cancel <> 0)
	End Sub

#End Region

	Private Sub Form_Closed(eventSender As Object, eventArgs As EventArgs) Handles Me.Closed

	End Sub

    ''' <summary>
    ''' Shows Form7 at (50, 50) without blocking this form.
    ''' </summary>
    Private Sub Apropos1_Click(sender As Object, e As EventArgs) Handles Apropos1.Click
        Form7.Location = New Point(50, 50)
        Form7.Enabled = True
        Form7.Show()

    End Sub

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As CancelEventArgs) Handles OpenFileDialog1.FileOk

    End Sub

    Private Sub Liste_fichiers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Liste_fichiers.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Toggles the menu check; Form3 opens modally only when the item becomes checked.
    ''' </summary>
    Private Sub Emulateur_Click(sender As Object, e As EventArgs) Handles gen_fich_emul.Click
        gen_fich_emul.Checked = Not gen_fich_emul.Checked
        If gen_fich_emul.Checked Then
            Form3.ShowDialog()
        End If
    End Sub

End Class
