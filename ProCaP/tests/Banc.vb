Imports System.Collections.Concurrent
Imports System.Diagnostics
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The test bench: one thread runs every window, as the program's own thread does; the user
''' folder and the programmer stand-in (stubs/programmer.py) are set up as the start command does;
''' small MIDI files are written; the dialogs are answered as a user would.
''' </summary>
Friend Module Banc
    Private ReadOnly travaux As New BlockingCollection(Of Action)
    Private ReadOnly fil As Thread = DemarrerFil()
    Public ReadOnly Racine As String = TrouverRacine()
    Public ReadOnly Ports As String = Path.Combine(Path.GetTempPath(), "procap_tests_" & Process.GetCurrentProcess().Id)
    Private programmateur As Process

    Sub New()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() ArreterProgrammateur()
    End Sub

    Private Function DemarrerFil() As Thread
        Dim t As New Thread(Sub()
                                For Each travail In travaux.GetConsumingEnumerable()
                                    travail()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Private Function TrouverRacine() As String
        Dim dossier As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(dossier, "stubs"))
            dossier = Path.GetDirectoryName(dossier.TrimEnd("/"c))
        Loop
        Return dossier
    End Function

    ''' <summary>
    ''' Runs corps on the windows' thread, with the user folder installed and Form1 loaded.
    ''' </summary>
    Public Sub Executer(ByVal corps As Action(Of ProCaP.Form1))
        Dim erreur As Exception = Nothing
        Dim fini As New ManualResetEventSlim()
        travaux.Add(Sub()
                        Try
                            Environment.SetEnvironmentVariable("PROCAP_PORTS", Ports)
                            Directory.CreateDirectory(Ports)
                            Dim docs As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "ProCaP II")
                            If Not Directory.Exists(docs) Then My.Computer.FileSystem.CopyDirectory(Path.Combine(Racine, "ProCaP", "ProCaP II"), docs)
                            ' The file dialogs of Mono open on the desktop folder.
                            Directory.CreateDirectory(Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "Desktop"))
                            Dim f As ProCaP.Form1 = ProCaP.Form1.DefInstance
                            ' The window is shown, as the user sees it, and each test starts from the default options.
                            If Not f.Visible Then
                                f.Show()
                                Patienter(300)
                            End If
                            f.pseudoMidi.CheckState = CheckState.Unchecked
                            f.mode42.CheckState = CheckState.Unchecked
                            f.Option32.CheckState = CheckState.Unchecked
                            For Each canal In f.Midi_channel
                                canal.CheckState = CheckState.Unchecked
                            Next
                            f.separe_note.Text = "0"
                            f.aligne_note.Text = "0"
                            f.gen_fich_emul.Checked = False
                            f.RepSurSD.Checked = False
                            f.choixa.CheckState = CheckState.Checked
                            f.service_message.Clear()
                            If f.SComm1.PortOpen Then f.SComm1.PortOpen = False
                            ' A window left without an answer is closed, so that the test fails instead of waiting.
                            Dim garde As New System.Windows.Forms.Timer With {.Interval = 30000}
                            AddHandler garde.Tick, Sub()
                                                       For Each modale As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                           If modale.Modal Then
                                                               erreur = New Exception("Fenêtre restée sans réponse : " & modale.Text)
                                                               modale.Close()
                                                           End If
                                                       Next
                                                   End Sub
                            garde.Start()
                            Try
                                corps(f)
                            Finally
                                garde.Dispose()
                            End Try
                        Catch ex As Exception
                            If erreur Is Nothing Then erreur = ex
                        End Try
                        fini.Set()
                    End Sub)
        fini.Wait()
        If erreur IsNot Nothing Then Throw New Exception(erreur.Message, erreur)
    End Sub

    Public Function Fichier(ByVal nom As String) As String
        Return Path.Combine(Ports, nom)
    End Function

    ''' <summary>
    ''' Starts the programmer stand-in as COM port, with a card of taille bytes (none for 0).
    ''' </summary>
    Public Sub DemarrerProgrammateur(Optional ByVal port As Integer = 3, Optional ByVal taille As Integer = 0)
        ArreterProgrammateur()
        Directory.CreateDirectory(Ports)
        For Each f In Directory.GetFiles(Ports)
            File.Delete(f)
        Next
        If taille > 0 Then InsererCarte(taille)
        Dim info As New ProcessStartInfo("python3", """" & Path.Combine(Racine, "stubs", "programmer.py") & """ --port " & port)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.EnvironmentVariables("PROCAP_PORTS") = Ports
        programmateur = Process.Start(info)
        programmateur.StandardOutput.ReadLine()
    End Sub

    Public Sub ArreterProgrammateur()
        If programmateur Is Nothing Then Exit Sub
        If Not programmateur.HasExited Then
            Process.Start("kill", CStr(programmateur.Id)).WaitForExit()
            programmateur.WaitForExit()
        End If
        programmateur = Nothing
    End Sub

    Public Sub InsererCarte(ByVal taille As Integer, Optional ByVal octet As Byte = &HFF)
        Dim contenu(taille - 1) As Byte
        For i As Integer = 0 To taille - 1
            contenu(i) = octet
        Next
        File.WriteAllBytes(Fichier("carte3.bin"), contenu)
    End Sub

    ''' <summary>
    ''' Acts in the next modal window of the given type, as the user does, once it is shown.
    ''' </summary>
    Public Sub RepondreFenetre(ByVal type_fenetre As Type, ByVal action As Action(Of Form))
        Dim minuterie As New System.Windows.Forms.Timer()
        minuterie.Interval = 50
        AddHandler minuterie.Tick, Sub()
                                       For Each f As Form In Application.OpenForms
                                           If f.GetType() Is type_fenetre AndAlso f.Visible Then
                                               minuterie.Stop()
                                               action(f)
                                               Exit For
                                           End If
                                       Next
                                   End Sub
        minuterie.Start()
    End Sub

    ''' <summary>
    ''' A click on a control that has no button of its own, such as a label.
    ''' </summary>
    Public Sub Cliquer(ByVal controle As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(controle, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Presses a key with Alt in the window, as the user does for Alt+R, Alt+T, Alt+Z...
    ''' </summary>
    Public Sub AltTouche(ByVal fenetre As Form, ByVal touche As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(fenetre, New Object() {New KeyEventArgs(touche Or Keys.Alt)})
    End Sub

    ''' <summary>
    ''' Lets the windows run for ms milliseconds.
    ''' </summary>
    Public Sub Patienter(ByVal ms As Integer)
        Dim fin As Date = Date.Now.AddMilliseconds(ms)
        Do While Date.Now < fin
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' Answers the next file dialog as a user would: types the names and clicks its button, or
    ''' clicks Cancel when no name is given.
    ''' </summary>
    Public Sub RepondreFichier(ByVal dialogue As FileDialog, ByVal ParamArray noms As String())
        Dim reponse As New System.Windows.Forms.Timer()
        reponse.Interval = 50
        AddHandler reponse.Tick, Sub()
                                     Dim champ = CType(GetType(FileDialog).GetField("fileNameComboBox", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialogue), ComboBox)
                                     If Not champ.Visible Then Exit Sub
                                     reponse.Stop()
                                     If noms.Length = 0 Then
                                         CType(GetType(FileDialog).GetField("cancelButton", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialogue), Button).PerformClick()
                                         Exit Sub
                                     End If
                                     champ.Text = If(noms.Length = 1, noms(0), String.Join(" ", Array.ConvertAll(noms, Function(n) """" & n & """")))
                                     CType(GetType(FileDialog).GetField("openSaveButton", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialogue), Button).PerformClick()
                                 End Sub
        reponse.Start()
    End Sub

    ''' <summary>
    ''' Answers the next message box with reponse, and returns the texts of the boxes answered.
    ''' </summary>
    Public Function RepondreMessage(ByVal reponse As DialogResult) As List(Of String)
        Dim textes As New List(Of String)
        Dim minuterie As New System.Windows.Forms.Timer()
        minuterie.Interval = 50
        AddHandler minuterie.Tick, Sub()
                                       For Each f As Form In Application.OpenForms
                                           If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                               textes.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                               f.DialogResult = reponse
                                               minuterie.Stop()
                                               Exit For
                                           End If
                                       Next
                                   End Sub
        minuterie.Start()
        Return textes
    End Function

    ' Two notes of half a second (120 steps of 1/240 s at 60 mm/s and 0.25 mm): C (60), then D (62)
    ' half a second after its end.
    Public ReadOnly deux_notes As Integer()() = {New Integer() {0, 480, 1, 60, 100}, New Integer() {960, 480, 1, 62, 100}}

    ''' <summary>Connects to COM3, then converts deux.mid through Fichier > Ouvrir fichier Midi.</summary>
    Public Sub Connecter_et_convertir(ByVal f As ProCaP.Form1)
        f.port.Text = "3"
        f.connexion()
        RepondreFichier(f.OpenFileDialog1, EcrireMidi("deux.mid", deux_notes))
        f.Ouvre_midi.PerformClick()
    End Sub

    ''' <summary>
    ''' A format 1 MIDI file: a tempo track (500000 µs a quarter, 480 ticks a quarter), then one
    ''' track of notes given as (start tick, length in ticks, channel 1-16, note, velocity).
    ''' </summary>
    Public Function EcrireMidi(ByVal nom As String, ByVal ParamArray notes As Integer()()) As String
        Dim evenements As New List(Of Tuple(Of Integer, Byte()))
        For Each n In notes
            evenements.Add(Tuple.Create(n(0), New Byte() {CByte(&H90 + n(2) - 1), CByte(n(3)), CByte(n(4))}))
            evenements.Add(Tuple.Create(n(0) + n(1), New Byte() {CByte(&H80 + n(2) - 1), CByte(n(3)), 0}))
        Next
        evenements.Sort(Function(a, b) a.Item1.CompareTo(b.Item1))
        Dim piste As New List(Of Byte)
        Dim temps As Integer = 0
        For Each e In evenements
            piste.AddRange(Delta(e.Item1 - temps))
            piste.AddRange(e.Item2)
            temps = e.Item1
        Next
        piste.AddRange(New Byte() {0, &HFF, &H2F, 0})
        Return EcrirePiste(nom, piste.ToArray())
    End Function

    ''' <summary>
    ''' The same file with the events of its second track given byte by byte, end of track included.
    ''' </summary>
    Public Function EcrirePiste(ByVal nom As String, ByVal piste As Byte()) As String
        Dim tempo As Byte() = {0, &HFF, &H51, 3, 7, &HA1, &H20, 0, &HFF, &H2F, 0}
        Dim octets As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("MThd"))
        octets.AddRange(New Byte() {0, 0, 0, 6, 0, 1, 0, 2, 1, &HE0})
        For Each p In {tempo, piste}
            octets.AddRange(Text.Encoding.ASCII.GetBytes("MTrk"))
            octets.AddRange(New Byte() {0, 0, CByte(p.Length >> 8), CByte(p.Length And 255)})
            octets.AddRange(p)
        Next
        Dim chemin As String = Path.Combine(Ports, nom)
        File.WriteAllBytes(chemin, octets.ToArray())
        Return chemin
    End Function

    Private Function Delta(ByVal valeur As Integer) As Byte()
        Dim octets As New List(Of Byte) From {CByte(valeur And 127)}
        valeur >>= 7
        Do While valeur > 0
            octets.Insert(0, CByte(&H80 Or (valeur And 127)))
            valeur >>= 7
        Loop
        Return octets.ToArray()
    End Function
End Module
