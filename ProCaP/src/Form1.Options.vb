' Handles the option controls of the main form: the MIDI channel boxes, the pseudoMidi, Option32
' and mode42 switches, the board programming buttons, and loading and saving of settings. Changing
' channels or options rewrites the shared table inpout.numeros_midi_orgue, either with a fixed
' layout when channel box 9 is ticked alone or through Def_notes_base. Setting a CheckState in
' code raises that box's own CheckStateChanged handler, so these handlers set off one another in
' chains, and the order of assignments decides which settings win. lire_params reads procap.ini,
' and when that file redefines the notes it sets mod_num_midi, which stops
' Option32_CheckStateChanged from replacing them; extract_params_reg and Sauve_params_reg read and
' write the per-user settings store.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by all sixteen channel boxes, with index 9 treated apart from the rest. Unchecking a
    ''' box from inside this handler raises it again for that box, so one click can run it twice.
    ''' </summary>
    Private Sub Midi_channel_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Midi_channel_15.CheckStateChanged, _Midi_channel_14.CheckStateChanged, _Midi_channel_13.CheckStateChanged, _Midi_channel_12.CheckStateChanged, _Midi_channel_11.CheckStateChanged, _Midi_channel_10.CheckStateChanged, _Midi_channel_9.CheckStateChanged, _Midi_channel_8.CheckStateChanged, _Midi_channel_7.CheckStateChanged, _Midi_channel_6.CheckStateChanged, _Midi_channel_5.CheckStateChanged, _Midi_channel_4.CheckStateChanged, _Midi_channel_3.CheckStateChanged, _Midi_channel_2.CheckStateChanged, _Midi_channel_1.CheckStateChanged, _Midi_channel_0.CheckStateChanged
        ' The position of the sender in Midi_channel becomes the channel index, so box 9 is the
        ' tenth channel named in the messages.
        Dim Index As Integer = Array.IndexOf(Midi_channel, eventSender)
        If isInitializingComponent Then
            Return
        End If
        Dim Reponse As DialogResult
        Dim OK_M As Boolean = False
        Dim canal_note As Boolean = False
        Dim conflit As Boolean
        'test si canal note
        For i As Double = 0 To 8
            ' canal_note becomes true when any channel other than index 9 is ticked.
            If Midi_channel(i).CheckState = CheckState.Checked Then canal_note = True
        Next
        For i As Double = 10 To 15
            If Midi_channel(i).CheckState = CheckState.Checked Then canal_note = True
        Next
        conflit = False
        ' conflit records that mode42 is on while note channels are in use, so unticking channel 9
        ' must then leave mode42 and the note table alone.
        If mode42.CheckState = CheckState.Checked And canal_note Then conflit = True

        ' In P_midi mode none of the channel 9 rules apply, and only the common steps at the end
        ' run.
        If P_midi = False Then
            If Index = 9 Then
                If Midi_channel(9).CheckState = CheckState.Checked Then
                    If canal_note = True Then
                        ' Channel 9 may not be mixed with note channels. Unticking it below raises
                        ' this handler again with box 9 unchecked, which runs the Else branch and
                        ' restores mode42.
                        Reponse = MessageBox.Show("Le canal 10 doit être coché seul." & vbCrLf & "Pour jouer à la fois des notes et des percussions :" & vbCrLf & "passer en mode P midi", Application.ProductName, MessageBoxButtons.OK)
                        Midi_channel(9).CheckState = CheckState.Unchecked
                        OK_M = True
                    End If
                    ' Reached only when channel 9 was ticked with no note channel; the note table
                    ' is then filled with fixed values instead of the Def_notes_base layout.
                    If OK_M = False Then
                        ' setup demi simple pour mode tambour
                        mode42.CheckState = CheckState.Checked
                        mode42.Enabled = False
                        ' This comes before the table is filled: if Option32 changes, its handler
                        ' may call Def_notes_base, and anything written earlier would be
                        ' overwritten.
                        Option32.CheckState = CheckState.Unchecked
                        inpout.numeros_midi_orgue(0) = &H44S
                        inpout.numeros_midi_orgue(1) = &H45S
                        inpout.numeros_midi_orgue(2) = &H46S
                        inpout.numeros_midi_orgue(3) = &H47S
                        inpout.numeros_midi_orgue(4) = &H48S
                        inpout.numeros_midi_orgue(5) = &H49S
                        inpout.numeros_midi_orgue(6) = &H4AS
                        inpout.numeros_midi_orgue(7) = &H4BS
                        inpout.numeros_midi_orgue(8) = &H4CS
                        inpout.numeros_midi_orgue(9) = &H4DS
                        inpout.numeros_midi_orgue(10) = &H4ES
                        inpout.numeros_midi_orgue(11) = &H4FS
                        inpout.numeros_midi_orgue(12) = &H51S
                        ' Slots 13 to 15 come from the three note text boxes. Val reads only the
                        ' leading number, so "38x" gives 38, while an empty or non-numeric box
                        ' gives 0 and the slot is set to 255.
                        inpout.numeros_midi_orgue(13) = CInt(Val(note30.Text))
                        If Val(note30.Text) = 0 Then inpout.numeros_midi_orgue(13) = 255
                        inpout.numeros_midi_orgue(14) = CInt(Val(note31.Text))
                        If Val(note31.Text) = 0 Then inpout.numeros_midi_orgue(14) = 255
                        inpout.numeros_midi_orgue(15) = CInt(Val(note32.Text))
                        If Val(note32.Text) = 0 Then inpout.numeros_midi_orgue(15) = 255
                        inpout.numeros_midi_orgue(16) = &H23S
                        inpout.numeros_midi_orgue(17) = &H24S
                        inpout.numeros_midi_orgue(18) = &H26S
                        inpout.numeros_midi_orgue(19) = &H27S
                        inpout.numeros_midi_orgue(20) = &H28S
                        inpout.numeros_midi_orgue(21) = &H29S
                        inpout.numeros_midi_orgue(22) = &H2AS
                        inpout.numeros_midi_orgue(23) = &H2BS
                        inpout.numeros_midi_orgue(24) = &H2CS
                        inpout.numeros_midi_orgue(25) = &H2DS
                        inpout.numeros_midi_orgue(26) = &H2ES
                        inpout.numeros_midi_orgue(27) = &H2FS
                        inpout.numeros_midi_orgue(28) = &H30S
                        inpout.numeros_midi_orgue(29) = &H31S
                        inpout.numeros_midi_orgue(30) = &H32S
                        inpout.numeros_midi_orgue(31) = &H33S
                        inpout.numeros_midi_orgue(32) = &H35S
                        inpout.numeros_midi_orgue(33) = &H36S
                        inpout.numeros_midi_orgue(34) = &H37S
                        inpout.numeros_midi_orgue(35) = &H38S
                        inpout.numeros_midi_orgue(36) = &H39S
                        inpout.numeros_midi_orgue(37) = &H3BS
                        inpout.numeros_midi_orgue(38) = &H3CS
                        inpout.numeros_midi_orgue(39) = &H3DS
                        inpout.numeros_midi_orgue(40) = &H3ES
                        inpout.numeros_midi_orgue(41) = &H3FS
                        inpout.numeros_midi_orgue(42) = &H40S
                        inpout.numeros_midi_orgue(43) = &H42S
                        inpout.numeros_midi_orgue(44) = &H43S

                        If option32N.Enabled = False Then option32N.Enabled = True
                        ' Form2's title and labels are changed to fit the extra notes of this
                        ' layout.
                        Form2.DefInstance.Text = "Notes optionnelles percussions"
                        Form2.DefInstance.Frame1.Text = "Numéros midi des percussion ajoutées"
                        Form2.DefInstance.Label6.Text = "Note 45"
                        Form2.DefInstance.Label5.Text = "Note 44"
                        Form2.DefInstance.Label1.Text = "Note 43"
                        Midi_channel(9).CheckState = CheckState.Checked
                    End If
                Else
                    ' Channel 9 was unticked: mode42 can be changed again, and unless conflit
                    ' holds, the base note table is rebuilt.
                    Midi_channel(9).CheckState = CheckState.Unchecked
                    mode42.Enabled = True
                    If conflit = False Then
                        mode42.CheckState = CheckState.Unchecked
                        Def_notes_base()
                    End If
                End If
                ' existe_note is rebuilt after every channel 9 change, so it always matches the
                ' table. It is first cleared for all 256 values, then every nonzero number in
                ' slots 0 to 44 is marked; a slot that holds 255 marks entry 255.
                For i As Integer = 0 To 255
                    existe_note(i) = False
                Next
                For i As Integer = 0 To 44
                    If inpout.numeros_midi_orgue(i) <> 0 Then
                        existe_note(inpout.numeros_midi_orgue(i)) = True
                    End If
                Next
            Else
                ' A channel other than 9 was clicked while channel 9 is on. If any note channel is
                ' now ticked, the clicked box is unticked again; for example, with channel 9 on,
                ' ticking box 1 shows the message and clears box 1.
                If Midi_channel(9).CheckState = CheckState.Checked And canal_note = True Then
                    Reponse = MessageBox.Show("Le canal 10 doit être coché seul." & vbCrLf & "Pour jouer à la fois des notes et des percussions :" & vbCrLf & "passer en mode P_midi", Application.ProductName, MessageBoxButtons.OK)
                    Midi_channel(Index).CheckState = CheckState.Unchecked
                End If
            End If

        End If
        ' Every channel change, whatever the mode, relabels the programming button so the user
        ' reloads the MIDI file with the new channels, and disables the demo and option32N
        ' buttons.
        If programmer.Enabled Then
            programmer.Text = "Rafraichir"
            service_message.AppendText(vbCrLf & "Cliquer Rafraichir pour recharger le même fichier midi")
        End If
        Prog_demo.Enabled = False
        option32N.Enabled = False
    End Sub

    ''' <summary>
    ''' Toggles all channels: if any box is ticked, all are cleared; otherwise all are ticked in
    ''' order 0 to 15. Each change runs Midi_channel_CheckStateChanged. Outside P_midi, when box 9
    ''' is reached, boxes 0 to 8 are already ticked, so the message appears and box 9 is unticked
    ''' again.
    ''' </summary>
    Private Sub raz_canaux_Click(sender As Object, e As EventArgs) Handles raz_canaux.Click
        Dim flag_check As Boolean = False
        For i As Integer = 0 To 15
            If Midi_channel(i).CheckState = CheckState.Checked Then flag_check = True
        Next
        If flag_check = True Then
            For i As Integer = 0 To 15
                Midi_channel(i).CheckState = CheckState.Unchecked
            Next
        Else
            For i As Integer = 0 To 15
                Midi_channel(i).CheckState = CheckState.Checked
            Next
        End If
    End Sub

    Private Sub pseudoMidi_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pseudoMidi.CheckStateChanged

        If isInitializingComponent Then
            Return
        End If
        ' Channel 9 is unticked first, while P_midi still has its old value, so the channel
        ' handler's mode42 changes happen before the mode settings below replace them.
        If Midi_channel(9).CheckState = CheckState.Checked Then
            Midi_channel(9).CheckState = CheckState.Unchecked
        End If
        ' Turning P_midi off makes mode42 and option32N free again. Turning it on forces mode42 on
        ' and locks it, along with option32N and the demo button.
        If pseudoMidi.CheckState = CheckState.Unchecked Then
            option32N.Enabled = True
            mode42.Enabled = True
            mode42.CheckState = CheckState.Unchecked
            P_midi = False
        Else
            mode42.CheckState = CheckState.Checked
            option32N.Enabled = False
            mode42.Enabled = False
            Prog_demo.Enabled = False
            P_midi = True
        End If
        If programmer.Enabled Then
            programmer.Text = "Rafraichir"
            service_message.AppendText(vbCrLf & "Cliquer Rafraichir pour recharger le même fichier midi")
        End If
    End Sub

    ''' <summary>
    ''' Ticking Option32 clears mode42, channel 9 and pseudoMidi. Each of these changes runs that
    ''' control's own handler before the note table is rebuilt below.
    ''' </summary>
    Private Sub Option32_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option32.CheckStateChanged

        If isInitializingComponent Then
            Return
        End If
        If Option32.CheckState = CheckState.Checked Then
            If mode42.CheckState = CheckState.Checked Then mode42.CheckState = CheckState.Unchecked
            If Midi_channel(9).CheckState = CheckState.Checked Then Midi_channel(9).CheckState = CheckState.Unchecked
            If pseudoMidi.CheckState = CheckState.Checked Then pseudoMidi.CheckState = CheckState.Unchecked
        End If
        ' The base note table is rebuilt whether the option was turned on or off, unless
        ' procap.ini defines the notes.
        If Not mod_num_midi Then Def_notes_base()

        If programmer.Enabled Then
            programmer.Text = "Rafraichir"
            service_message.AppendText(vbCrLf & "Cliquer Rafraichir pour recharger le même fichier midi")
        End If

    End Sub

    ''' <summary>
    ''' Each programming button only picks a serial speed and a bootloader kind for Prog_Atmega.
    ''' Duemilanove and Nano use 57600 with ppcap, Nano_N and Uno use 115200 with ppcap, ISP uses
    ''' 115200 with isp, and the emulator uses 19200 with emul.
    ''' </summary>
    Public Sub Prog_Duemilanove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Prog_Duemilanove.Click
        Dim vit_para As String = "57600"
        Dim bootloader_type As String = "ppcap"
        Prog_Atmega(vit_para, bootloader_type)
    End Sub

    Public Sub Prog_Nano_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Prog_Nano.Click
        Dim vit_para As String = "57600"
        Dim bootloader_type As String = "ppcap"
        Prog_Atmega(vit_para, bootloader_type)
    End Sub

    Public Sub Prog_Nano_N_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Prog_Nano_N.Click
        Dim vit_para As String = "115200"
        Dim bootloader_type As String = "ppcap"
        Prog_Atmega(vit_para, bootloader_type)
    End Sub

    Public Sub Prog_Uno_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Prog_Uno.Click
        Dim vit_para As String = "115200"
        Dim bootloader_type As String = "ppcap"
        Prog_Atmega(vit_para, bootloader_type)
    End Sub

    Public Sub Prog_ISP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Prog_ISP.Click
        Dim vit_para As String = "115200"
        Dim bootloader_type As String = "isp"
        Prog_Atmega(vit_para, bootloader_type)
    End Sub

    Public Sub Prog_emulateur_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Prog_emulateur.Click
        Dim vit_para As String = "19200"
        Dim bootloader_type As String = "emul"
        Prog_Atmega(vit_para, bootloader_type)

    End Sub

    ''' <summary>
    ''' The Option32 and mode42 states are stored in memo_check32 and memo_check42 before both are
    ''' cleared, and morceau_demo is set; the demo itself starts from the next MIDI file the user
    ''' selects.
    ''' </summary>
    Public Sub Prog_demo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Prog_demo.Click
        memo_check32 = (Option32.CheckState = CheckState.Checked)
        memo_check42 = (mode42.CheckState = CheckState.Checked)
        morceau_demo = True
        ' Unticking Option32 here runs its handler, which rebuilds the base note table unless
        ' mod_num_midi is set.
        Option32.CheckState = CheckState.Unchecked
        mode42.CheckState = CheckState.Unchecked

        service_message.AppendText(vbCrLf & "Sélectionner un fichier midi pour la démo intégrée")

    End Sub

    ''' <summary>
    ''' procap.ini must hold at least four lines, which fill the speed, step, initial delay and demo
    ''' delay boxes in that order. An optional fifth line that starts with "##" redefines the note
    ''' table.
    ''' </summary>
    Private Sub lire_params()
        Dim ligne As String = ""
        FileOpen(4, inpout.mesdoc_dir & "\ProCaP II\procap.ini", OpenMode.Input)
        ligne = LineInput(4)
        vitesse.Text = ligne
        ligne = LineInput(4)
        Pas_ech.Text = ligne
        ligne = LineInput(4)
        Delai_init.Text = ligne
        ligne = LineInput(4)
        Delai_init_demo.Text = ligne
        If Not EOF(4) Then
            ligne = LineInput(4)
            If ligne.StartsWith("##") Then

                ligne_memo = ligne
                ' mod_num_midi is set before Option32 is changed below, so
                ' Option32_CheckStateChanged skips Def_notes_base and keeps the notes read from
                ' the file.
                mod_num_midi = True
                ' The note count is read from the fourth and fifth characters of the line; if they
                ' are "36", the next 36 lines fill slots 0 to 35.
                nb_notes_redef = CInt(Val(ligne.Substring(3, 2)))
                Text = "Programmation de cartes à puces pour orgue de barbarie " & Str(nb_notes_redef) & " notes"
                option32N.Enabled = False
                Option32.Enabled = False
                mode42.Enabled = False
                Option32.CheckState = CheckState.Unchecked
                For i As Double = 0 To (nb_notes_redef - 1)
                    ligne = LineInput(4)
                    inpout.numeros_midi_orgue(i) = CInt(Val(ligne))
                    ' Once a slot beyond index 28 is read, that is 30 notes or more, Option32 is
                    ' ticked; with 28 notes it stays unticked.
                    If i > 28 Then Option32.CheckState = CheckState.Checked
                Next
                ' The three note boxes show slots 29 to 31. If fewer than 32 notes were read,
                ' these slots keep whatever values they held before.
                note30.Text = CStr(inpout.numeros_midi_orgue(29))
                note31.Text = CStr(inpout.numeros_midi_orgue(30))
                note32.Text = CStr(inpout.numeros_midi_orgue(31))
            End If
        End If
        FileClose(4)
    End Sub

    ''' <summary>
    ''' Stores the settings in the per-user store under application ProCaP, section Startup. Check
    ''' states are saved as their integer values, so extract_params_reg can convert them back.
    ''' </summary>
    Public Sub Sauve_params_reg()
        SaveSetting("ProCaP", "Startup", "Port", port.Text)
        SaveSetting("ProCaP", "Startup", "note30", note30.Text)
        SaveSetting("ProCaP", "Startup", "note31", note31.Text)
        SaveSetting("ProCaP", "Startup", "note32", note32.Text)
        SaveSetting("ProCaP", "Startup", "Option32", CStr(CInt(Option32.CheckState)))
        SaveSetting("ProCaP", "Startup", "mode42", CStr(CInt(mode42.CheckState)))
        SaveSetting("ProCaP", "Startup", "ModePmidi", CStr(CInt(pseudoMidi.CheckState)))
        SaveSetting("ProCaP", "Startup", "separe_note", separe_note.Text)
        SaveSetting("ProCaP", "Startup", "aligne_note", aligne_note.Text)
        ' The width is saved multiplied by 15 and divided by 15 when loaded, so it comes back
        ' unchanged; the default 7815 gives a width of 521.
        SaveSetting("ProCaP", "Startup", "largeur_fenetre", CStr(Me.Width * 15))
        SaveSetting("ProCaP", "Startup", "gen_fich_emul", CStr(CInt(gen_fich_emul.CheckState)))
        SaveSetting("ProCaP", "Startup", "RepSurSD", CStr(CInt(RepSurSD.CheckState)))

    End Sub

    ''' <summary>
    ''' A failing read, such as a width that is not numeric, ends the Try block. Settings loaded
    ''' before it stay set and the rest keep their current values, with no message.
    ''' </summary>
    Private Sub extract_params_reg()
        Try
            port.Text = GetSetting("ProCaP", "Startup", "Port", "0")
            note30.Text = GetSetting("ProCaP", "Startup", "note30", "0")
            ' Each stored note value is put both in this form's box and in the matching box on
            ' Form2, so the two forms start out the same.
            Form2.DefInstance.Text1.Text = GetSetting("ProCaP", "Startup", "note30", "0")
            note31.Text = GetSetting("ProCaP", "Startup", "note31", "0")
            Form2.DefInstance.Text2.Text = GetSetting("ProCaP", "Startup", "note31", "0")
            note32.Text = GetSetting("ProCaP", "Startup", "note32", "0")
            Form2.DefInstance.Text3.Text = GetSetting("ProCaP", "Startup", "note32", "0")
            ' The stored text "0" or "1" is converted to a CheckState because strict typing is
            ' off.
            ' Notes defined in procap.ini set the 32 note option themselves.
            If Not mod_num_midi Then Option32.CheckState = GetSetting("ProCaP", "Startup", "Option32", "0")
            mode42.CheckState = GetSetting("ProCaP", "Startup", "mode42", "0")
            pseudoMidi.CheckState = GetSetting("ProCaP", "Startup", "ModePmidi", "0")
            separe_note.Text = GetSetting("ProCaP", "Startup", "separe_note", "0")
            aligne_note.Text = GetSetting("ProCaP", "Startup", "aligne_note", "0")
            Me.Width = CInt(GetSetting("ProCaP", "Startup", "largeur_fenetre", "7815")) / 15
            ' Matches the state that pseudoMidi_CheckStateChanged sets when P_midi is on: mode42
            ' must be ticked whenever pseudoMidi is.
            If pseudoMidi.CheckState = CheckState.Checked Then mode42.CheckState = CheckState.Checked
            gen_fich_emul.CheckState = CInt(GetSetting("ProCaP", "Startup", "gen_fich_emul", "0"))
            RepSurSD.CheckState = CInt(GetSetting("ProCaP", "Startup", "RepSurSD", "0"))
        Catch
            ' bidon
        End Try

    End Sub

    ''' <summary>
    ''' Each tick alternates between appending msg_variable's text and appending an empty line, so
    ''' the message appears on every second tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        If toggle = True Then
            service_message.AppendText(vbCrLf & msg_variable.Text)
            toggle = False
        Else
            service_message.AppendText(vbCrLf)
            toggle = True
        End If
    End Sub

    ''' <summary>
    ''' Opening a MIDI file is left entirely to trait_midi.
    ''' </summary>
    Public Sub Ouvre_midi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ouvre_midi.Click
        trait_midi()
    End Sub

End Class
