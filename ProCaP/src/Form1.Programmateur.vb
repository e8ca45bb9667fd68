Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ' Commandes du programmateur, liaison "57600,N,8,1" :
    '   V                                         -> version du lecteur, long_version caractères
    '   S + mémoire                               -> taille en 5 chiffres ; B pas de carte
    '   W + mémoire + adresse (5) + nombre (2, 1 à taille_bufferEm) + octets
    '                                             -> A écrit ; B pas de carte ; C hors mémoire ; D échec
    '   R + mémoire + adresse (5) + nombre (5)    -> les octets, lus en mode lect_carte
    ' Mémoires : C la carte dans le support, E l'EEPROM du lecteur.
    Const long_version As Integer = 10
    Const delai_reponse As Integer = 2000

    ''' <summary>
    ''' The port in `port` (only while closed), the link settings, and one character per OnComm
    ''' outside card reads.
    ''' </summary>
    Sub Def_params_port()
        If Not SComm1.PortOpen Then SComm1.CommPort = CShort(Val(port.Text))
        SComm1.Settings = "57600,N,8,1"
        SComm1.InputLen = 1
        SComm1.RThreshold = 1
        lect_carte = False
        num_only = False
    End Sub

    Private Sub Form1_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Shown
        connexion()
    End Sub

    Private Sub port_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles port.TextChanged
        ' The saved port is set while the form loads: the connection waits for Shown.
        If Me.Visible Then connexion()
    End Sub

    Private Sub Label2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label2.Click
        connexion()
    End Sub

    ''' <summary>
    ''' Opens SComm1 on the port in `port` and asks the board its version: connexion_on when it
    ''' answers, off-line otherwise.
    ''' </summary>
    Public Sub connexion()
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        If SComm1.PortOpen Then SComm1.PortOpen = False
        Def_params_port()
        Try
            SComm1.PortOpen = True
        Catch
        End Try
        If SComm1.PortOpen Then
            If version_lecteur() <> "" Then
                connexion_on()
                Exit Sub
            End If
        End If
        connexion_off("Aucun programmateur ne répond sur le port COM" & port.Text)
    End Sub

    ''' <summary>
    ''' Off-line: the port closed, the red light, the card buttons and tools off.
    ''' </summary>
    Sub connexion_off(Optional ByVal message As String = "Programmateur déconnecté")
        If SComm1.PortOpen Then SComm1.PortOpen = False
        voyant_cx.BackColor = System.Drawing.Color.Red
        Infos_carte.Enabled = False
        Effacer_carte.Enabled = False
        Tester_carte.Enabled = False
        Copier_carte.Enabled = False
        programmer.Enabled = False
        active_outils_off()
        service_message.AppendText(vbCrLf & message)
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub quitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles quitter.Click
        Sauve_params_reg()
        If SComm1.PortOpen Then SComm1.PortOpen = False
        End
    End Sub

    ''' <summary>
    ''' Runs DoEvents, so that SComm1_OnComm can run, until condition holds or the board has been
    ''' silent for delai_reponse ms.
    ''' </summary>
    Private Function attente(ByVal condition As Func(Of Boolean)) As Boolean
        Dim fin As Date = Date.Now.AddMilliseconds(delai_reponse)
        Do Until condition()
            If Date.Now > fin Or Not SComm1.PortOpen Then Return False
            System.Windows.Forms.Application.DoEvents()
        Loop
        Return True
    End Function

    ''' <summary>
    ''' The next character from the board: an acknowledgement letter A to F (unless num_only), a
    ''' data character, or "" when it stays silent.
    ''' </summary>
    Private Function attente_car() As String
        ack = False : ack1 = False : ack2 = False : ack3 = False : ack4 = False : ack5 = False
        ret_num = False
        If Not attente(Function() ack Or ack1 Or ack2 Or ack3 Or ack4 Or ack5 Or ret_num) Then Return ""
        If ret_num Then Return ret_data
        Return "ABCDEF".Substring(Array.IndexOf(New Boolean() {ack, ack1, ack2, ack3, ack4, ack5}, True), 1)
    End Function

    ''' <summary>
    ''' Sends cde and returns the nb characters of the answer, the acknowledgement letter (A to F,
    ''' unless num_only) that came instead, or what came before the board fell silent. The
    ''' characters are taken as they arrive, in lect_carte mode.
    ''' </summary>
    Function commande(ByVal cde As String, ByVal nb As Integer) As String
        Dim reponse As String = ""
        SComm1.InBufferCount = 0
        lect_carte = True
        SComm1.InputLen = 0
        SComm1.Output = cde
        Do While reponse.Length < nb
            ack_read = False
            If Not attente(Function() ack_read) Then Exit Do
            reponse &= If(copie_42 Or copie_pmidi, sdata_read7, sdata_read)
            If Not num_only And "ABCDEF".Contains(reponse(0)) Then Exit Do
        Loop
        Def_params_port()
        Return reponse
    End Function

    ''' <summary>
    ''' The board's version text (letters A to F there are text), "" when it does not answer.
    ''' commande ends with Def_params_port, which sets num_only back.
    ''' </summary>
    Function version_lecteur() As String
        num_only = True
        Dim version As String = commande("V", long_version)
        Return If(version.Length = long_version, version, "")
    End Function

    ''' <summary>
    ''' Size of memory C or E in bytes; -1 when there is no card, 0 when the board does not answer.
    ''' </summary>
    Function taille_memoire(ByVal memoire As String) As Integer
        Dim reponse As String = commande("S" & memoire, 5)
        If reponse = "B" Then Return -1
        If reponse.Length <> 5 Then Return 0
        Return CInt(Val(reponse))
    End Function

    ''' <summary>
    ''' Reads nb bytes from adresse, one record of 5 bytes (7 when copie_42 or copie_pmidi) a
    ''' command, as SComm1_OnComm takes them; a short result means the board fell silent or the
    ''' port is closed.
    ''' </summary>
    Function lire_memoire(ByVal memoire As String, ByVal adresse As Integer, ByVal nb As Integer) As String
        Dim lu As String = ""
        SComm1.InBufferCount = 0
        lect_carte = True
        Do While lu.Length < nb And SComm1.PortOpen
            Dim taille_rec As Integer = Math.Min(If(copie_42 Or copie_pmidi, 7, 5), nb - lu.Length)
            SComm1.InputLen = CShort(taille_rec)
            SComm1.RThreshold = CShort(taille_rec)
            ack_read = False
            SComm1.Output = "R" & memoire & Format(adresse + lu.Length, "00000") & Format(taille_rec, "00000")
            If Not attente(Function() ack_read) Then Exit Do
            lu &= If(copie_42 Or copie_pmidi, sdata_read7, sdata_read)
        Loop
        Def_params_port()
        Return lu
    End Function

    ''' <summary>
    ''' Writes octets from adresse in blocks of taille_bufferEm bytes, one answer each, with the
    ''' gauge and the time left in Text1. Returns "A" when all is written, or the first other
    ''' answer ("B" no card, "C" outside the memory, "D" failed, "" silent or the port closed).
    ''' </summary>
    Function ecrire_memoire(ByVal memoire As String, ByVal adresse As Integer, ByVal octets As String) As String
        Dim debut As Date = Date.Now
        Dim reponse As String = "A"
        gauge1.Maximum = Math.Max(octets.Length, 1)
        gauge1.Value = 0
        nb_mots_emis = 0
        Do While nb_mots_emis < octets.Length
            If Not SComm1.PortOpen Then Return ""
            bufferEm = octets.Substring(nb_mots_emis, Math.Min(taille_bufferEm, octets.Length - nb_mots_emis))
            SComm1.InBufferCount = 0
            SComm1.Output = "W" & memoire & Format(adresse + nb_mots_emis, "00000") & Format(bufferEm.Length, "00") & bufferEm
            reponse = attente_car()
            If reponse <> "A" Then Exit Do
            nb_mots_emis += bufferEm.Length
            gauge1.Value = nb_mots_emis
            Text1.Text = CStr(Math.Ceiling((Date.Now - debut).TotalSeconds * (octets.Length - nb_mots_emis) / nb_mots_emis))
        Loop
        Return reponse
    End Function
    ''' <summary>
    ''' Flashes the board's firmware (the emulator's for "emul") with avrdude on the programmer's
    ''' port, closed meanwhile: "ppcap" is the board's serial bootloader, "isp" and "emul" an ISP
    ''' programmer.
    ''' </summary>
    Public Sub Prog_Atmega(ByVal vit_para As String, ByVal bootloader_type As String)
        Dim fichier_hex As String = System.IO.Path.Combine(mesdoc_dir, "ProCaP II", If(bootloader_type = "emul", "Emulateur.hex", "Lecteur.hex"))
        Dim options As String = If(bootloader_type = "ppcap", " -carduino -D", " -cstk500v1")
        If SComm1.PortOpen Then SComm1.PortOpen = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        service_message.AppendText(vbCrLf & "Programmation de l'Atmega en cours...")
        Dim avrdude As New System.Diagnostics.ProcessStartInfo("avrdude", "-" & Processeur.Text & options & " -P""" & SComm1.CommName & """ -b" & vit_para & " -Uflash:w:""" & fichier_hex & """:i")
        avrdude.UseShellExecute = False
        avrdude.RedirectStandardError = True
        avrdude.CreateNoWindow = True
        Dim processus As System.Diagnostics.Process = System.Diagnostics.Process.Start(avrdude)
        Dim compte_rendu As String = processus.StandardError.ReadToEnd().Trim()
        processus.WaitForExit()
        If processus.ExitCode = 0 Then
            service_message.AppendText(vbCrLf & "Programmation de l'Atmega réussie")
        Else
            service_message.AppendText(vbCrLf & "Echec de la programmation de l'Atmega : " & compte_rendu.Substring(compte_rendu.LastIndexOf(vbLf) + 1))
        End If
        connexion()
    End Sub
End Class
