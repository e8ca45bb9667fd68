' Sets up the main window: the constructor records the form as the default instance, fills the two
' 16-slot control arrays, then runs Form_Load, which builds the note table and reads the saved
' settings. Def_notes_base and the mode42 handler both fill numeros_midi_orgue, each with its own
' layout, and then rebuild existe_note, a lookup indexed by MIDI number. connexion_on enables the
' card tools once a connection is made, and removing the device calls connexion_off. The control
' arrays must be filled before Form_Load, because Form_Load reads Midi_channel(9).
Option Explicit On

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form


#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        ' A default instance is only claimed when none exists yet: either because the
        ' default-instance accessor is creating this form, or because this form's type declares
        ' the assembly entry point. Any reflection error is swallowed and the form just stays a
        ' plain instance.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint IsNot Nothing Then
                        If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                            m_vb6FormDefInstance = Me
                        End If
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        isInitializingComponent = True
        InitializeComponent()
        isInitializingComponent = False
        ' Passing False attaches no extra handlers. Each call with True adds another subscription,
        ' so KeyDown, FormClosing and Closed would then run their handlers once per such call.
        ReLoadForm(False)
    End Sub
    Public Sub ReLoadForm(ByVal addEvents As Boolean)
        Initializenum_canal()
        InitializeMidi_channel()
        Form_Load()
        If addEvents Then
            AddHandler KeyDown, AddressOf Form_KeyDown
            AddHandler FormClosing, AddressOf Form_FormClosing
            AddHandler Closed, AddressOf Form_Closed
        End If
    End Sub


    Sub Initializenum_canal()
        ' Gives 16 slots, indexed 0 to 15, each slot pointing at the designer control with the
        ' matching suffix.
        ReDim num_canal(15)
        Me.num_canal(15) = Me._num_canal_15
        Me.num_canal(14) = Me._num_canal_14
        Me.num_canal(13) = Me._num_canal_13
        Me.num_canal(12) = Me._num_canal_12
        Me.num_canal(11) = Me._num_canal_11
        Me.num_canal(10) = Me._num_canal_10
        Me.num_canal(9) = Me._num_canal_9
        Me.num_canal(8) = Me._num_canal_8
        Me.num_canal(7) = Me._num_canal_7
        Me.num_canal(6) = Me._num_canal_6
        Me.num_canal(5) = Me._num_canal_5
        Me.num_canal(4) = Me._num_canal_4
        Me.num_canal(3) = Me._num_canal_3
        Me.num_canal(2) = Me._num_canal_2
        Me.num_canal(1) = Me._num_canal_1
        Me.num_canal(0) = Me._num_canal_0
    End Sub
    Sub InitializeMidi_channel()
        ' Form_Load and the mode42 handler index this array directly, so it must be filled before
        ' either of them runs.
        ReDim Midi_channel(15)
        Me.Midi_channel(15) = Me._Midi_channel_15
        Me.Midi_channel(14) = Me._Midi_channel_14
        Me.Midi_channel(13) = Me._Midi_channel_13
        Me.Midi_channel(12) = Me._Midi_channel_12
        Me.Midi_channel(11) = Me._Midi_channel_11
        Me.Midi_channel(10) = Me._Midi_channel_10
        Me.Midi_channel(9) = Me._Midi_channel_9
        Me.Midi_channel(8) = Me._Midi_channel_8
        Me.Midi_channel(7) = Me._Midi_channel_7
        Me.Midi_channel(6) = Me._Midi_channel_6
        Me.Midi_channel(5) = Me._Midi_channel_5
        Me.Midi_channel(4) = Me._Midi_channel_4
        Me.Midi_channel(3) = Me._Midi_channel_3
        Me.Midi_channel(2) = Me._Midi_channel_2
        Me.Midi_channel(1) = Me._Midi_channel_1
        Me.Midi_channel(0) = Me._Midi_channel_0
    End Sub
#End Region
    Dim visualControls As String() = New String() {"components", "ToolTipMain", "Ouvre_midi", "Sauve_midi", "traite_midi", "separe00", "quitter", "Fichier", "Prog_Uno", "Prog_Duemilanove", "Prog_Nano", "Prog_Nano_N", "Atmega328", "separe0", "fenetre_params", "separe_soft", "Prog_demo", "separe2", "option32N", "Programmation", "apropos", "MainMenu1", "SysInfo", "MSComm1", "Liste1_Percus", "_Midi_channel_15", "_Midi_channel_14", "_Midi_channel_13", "_Midi_channel_12", "_Midi_channel_11", "_Midi_channel_10", "_Midi_channel_9", "_Midi_channel_8", "_Midi_channel_7", "_Midi_channel_6", "_Midi_channel_5", "_Midi_channel_4", "_Midi_channel_3", "_Midi_channel_2", "_Midi_channel_1", "_Midi_channel_0", "_num_canal_15", "_num_canal_14", "_num_canal_13", "_num_canal_12", "_num_canal_11", "_num_canal_10", "_num_canal_9", "_num_canal_8", "_num_canal_7", "_num_canal_6", "_num_canal_5", "_num_canal_4", "_num_canal_3", "_num_canal_2", "_num_canal_1", "_num_canal_0", "Frame2", "Liste_tran", "aligne_note", "separe_note", "Liste2", "Liste1", "Check_boucle", "Check_marque", "valdiv", "morceauAB", "msg_variable", "note32", "note31", "note30", "Copier_carte", "Tester_carte", "Effacer_carte", "Infos_carte", "Frame1", "Processeur", "Timer1", "Dialogue1Save", "Delai_init_demo", "Delai_init", "Pas_ech", "vitesse", "Label3", "Label1", "Label36", "Label34", "Label6", "Label11", "Label5", "Frame4", "mixte29", "mode42", "Titre", "Option32", "choixb", "choixa", "port", "Text1", "gauge1", "Label_defautP", "programmer", "Shape1", "Label9", "Label7", "Label2", "Label4", "Frame3", "Label40", "Midi_channel", "num_canal"}
	Public WithEvents service_message As System.Windows.Forms.TextBox
	Public WithEvents SysInfo As AxSysInfoLib.AxSysInfo
	Public WithEvents Liste_prgc As System.Windows.Forms.ListBox
	Public WithEvents Liste_fichiers As System.Windows.Forms.ListBox
	Public WithEvents RepSurSD As System.Windows.Forms.CheckBox

	''' <summary>
	''' Both arrays are recreated by the ReDim in their Initialize routines, so these declarations
	''' only fix their type.
	''' </summary>
	Public Midi_channel(15) As CheckBox
	Public num_canal(15) As Label
	Public registre_notes(45) As Integer
	Public sdata_read As New String("0"c, 5)
	Public sdata_read7 As New String("0"c, 7)
	Public temps_prog As String = ""
	Public octets_titre(5) As String
	Public piste As String = ""
	Public ligne_memo As String = ""
	Public bufferEm As String = ""
	''' <summary>
	''' There are 256 entries so any byte value can be an index, including the 255 that the 42-note
	''' layout stores for an empty extra note.
	''' </summary>
	Public existe_note(255) As Boolean
	Public nb_fois_on(45) As Integer
	Public Titre_A_lu As String = ""
	Public Titre_B_lu As String = ""


	''' <summary>
	''' Holds 49 rows of two integer columns.
	''' </summary>
	Public table_equiv_percus(48, 1) As Integer


	'instance flags
	Public fin_init As Boolean = False

	Public P_midi As Boolean = False
	Public copie_pmidi As Boolean = False

	Public ref_x As Short = 200
	Public ref_y As Short = 200
	Public num_only As Boolean = False
	Dim gene_multifich_emul As Boolean = False
	Public table_num_rep(26) As Integer


	Private Sub Form_Load() Handles MyBase.Load
		session_log = False

		find_mesdoc()

		Def_notes_base()

		lire_params()

		extract_params_reg()

		' The height is fixed, and the width snaps to one of two sizes. For example, a width of
		' 600 becomes 645, while a width of 540 becomes 535.
		Me.Height = 301
		If Me.Width > 540 Then
			Me.Width = 645
		Else
			Me.Width = 535
		End If
		' These handlers are called directly so that boxes already checked at this point reapply
		' their effects, such as the 42-note table replacing the 29-note table that Def_notes_base
		' has just built.
		If mode42.CheckState = 1 Then mode42_CheckStateChanged(mode42, New System.EventArgs())

		If Midi_channel(9).CheckState = 1 Then Midi_channel_CheckStateChanged(Midi_channel(9), New System.EventArgs())

		programmer.Text = "Programmer"
		' connexion_on enables programmer only while Sauve_midi is enabled, so it stays disabled
		' until something else enables Sauve_midi.
		Sauve_midi.Enabled = False

	End Sub
	Private Sub find_mesdoc()
		mesdoc_dir = My.Computer.FileSystem.SpecialDirectories.MyDocuments

	End Sub
	''' <summary>
	''' Skipped during InitializeComponent. After that, every text change scrolls the box so the
	''' caret stays in view.
	''' </summary>
	Private Sub service_message_textchange() Handles service_message.TextChanged

		If isInitializingComponent Then
			Exit Sub
		End If

		service_message.ScrollToCaret()

	End Sub
	''' <summary>
	''' The removal notice from the system-information control ends the connection state.
	''' </summary>
	Private Sub SysInfo_DeviceRemoveComplete(ByVal eventSender As System.Object, ByVal eventArgs As AxSysInfoLib.DSysInfoEvents_DeviceRemoveCompleteEvent) Handles SysInfo.DeviceRemoveComplete

		connexion_off()

	End Sub

	Sub connexion_on()

		' The port parameters are set first, then the card commands and the indicator are switched
		' on.
		Def_params_port()

		Infos_carte.Enabled = True
		Effacer_carte.Enabled = True
		Tester_carte.Enabled = True
		Copier_carte.Enabled = True

		voyant_cx.BackColor = System.Drawing.Color.LawnGreen

		active_outils_on()

		' On the first call the prompt ends with a newline and fin_init is set. Later calls put
		' the newline first instead, so each prompt starts on its own line.
		If fin_init = True Then
			service_message.AppendText(vbNewLine & "Sélectionner un fichier midi ou une opération carte")
		Else
			service_message.AppendText("Sélectionner un fichier midi ou une opération carte" & vbNewLine)
			fin_init = True
		End If
		' When Sauve_midi is enabled, the programmer button is enabled too and the saved text in
		' memo_service_message is shown again.
		If Sauve_midi.Enabled Then
			programmer.Enabled = True
			service_message.AppendText(vbNewLine & memo_service_message)
		End If
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub

	Public Sub fenetre_params_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fenetre_params.Click

		' Both routines run before Form9 is shown.
		Version_softs_click()

		Lect_params_click()

		Form9.DefInstance.Show()
	End Sub
	Private Sub active_outils_on()
		fenetre_params.Enabled = True
		' fenetre_params is always enabled, but the demo and option32N are enabled only while
		' P_midi is False. active_outils_off disables all three.
		If P_midi = False Then
			Prog_demo.Enabled = True
			option32N.Enabled = True
		End If
	End Sub
	Private Sub active_outils_off()
		fenetre_params.Enabled = False
		Prog_demo.Enabled = False
		option32N.Enabled = False
	End Sub
	''' <summary>
	''' Indices 0 to 28 hold the 29-note scale. Indices 29 to 31 hold the three extra 32-note
	''' pitches typed in note30 to note32, where Val reads an empty or non-numeric text as 0. Indices
	''' 32 to 44 are 0, meaning unused.
	''' </summary>
	Public Sub Def_notes_base()


		' Re-enabled here because the 42-note layout disables it.
		Prog_demo.Enabled = True
		' A gapped low range (48 to 60), a chromatic run from 64 to 84, then 86. For example,
		' index 0 is 48 and index 28 is 86.
		numeros_midi_orgue(0) = 48
		numeros_midi_orgue(1) = 50
		numeros_midi_orgue(2) = 53
		numeros_midi_orgue(3) = 55
		numeros_midi_orgue(4) = 57
		numeros_midi_orgue(5) = 60
		numeros_midi_orgue(6) = 62
		numeros_midi_orgue(7) = 64
		numeros_midi_orgue(8) = 65
		numeros_midi_orgue(9) = 66
		numeros_midi_orgue(10) = 67
		numeros_midi_orgue(11) = 68
		numeros_midi_orgue(12) = 69
		numeros_midi_orgue(13) = 70
		numeros_midi_orgue(14) = 71
		numeros_midi_orgue(15) = 72
		numeros_midi_orgue(16) = 73
		numeros_midi_orgue(17) = 74
		numeros_midi_orgue(18) = 75
		numeros_midi_orgue(19) = 76
		numeros_midi_orgue(20) = 77
		numeros_midi_orgue(21) = 78
		numeros_midi_orgue(22) = 79
		numeros_midi_orgue(23) = 80
		numeros_midi_orgue(24) = 81
		numeros_midi_orgue(25) = 82
		numeros_midi_orgue(26) = 83
		numeros_midi_orgue(27) = 84
		numeros_midi_orgue(28) = 86
		If option32N.Enabled = False Then
			option32N.Enabled = True
		End If

		' 1 param write in controls screen
		numeros_midi_orgue(29) = CInt(Val(note30.Text))
		' 2 param write in controls screen
		numeros_midi_orgue(30) = CInt(Val(note31.Text))
		' 3 param write in controls screen
		numeros_midi_orgue(31) = CInt(Val(note32.Text))
		' A zero marks the slot as unused, so the loop below leaves it out of existe_note.
		numeros_midi_orgue(32) = 0
		numeros_midi_orgue(33) = 0
		numeros_midi_orgue(34) = 0
		numeros_midi_orgue(35) = 0
		numeros_midi_orgue(36) = 0
		numeros_midi_orgue(37) = 0
		numeros_midi_orgue(38) = 0
		numeros_midi_orgue(39) = 0
		numeros_midi_orgue(40) = 0
		numeros_midi_orgue(41) = 0
		numeros_midi_orgue(42) = 0
		numeros_midi_orgue(43) = 0
		numeros_midi_orgue(44) = 0

		' Relabels Form2 so its three fields are shown as notes 30 to 32 of the 29-note layout.
		Form2.DefInstance.Text = "Notes supplémentaires en 32 notes"
		Form2.DefInstance.Frame1.Text = "Numéros midi des notes ajoutées au 29"
		Form2.DefInstance.Label6.Text = "Note 32"
		Form2.DefInstance.Label5.Text = "Note 31"
		Form2.DefInstance.Label1.Text = "Note 30"

		Dim i As Integer
		' The whole lookup is cleared first, so pitches from an earlier layout do not stay marked.
		For i = 0 To 255
			existe_note(i) = False
		Next

		' Each nonzero pitch is marked. For example, if note30 holds "88", existe_note(88) becomes
		' True; if it is empty, Val gives 0 and nothing is marked.
		For i = 0 To 44
			If numeros_midi_orgue(i) <> 0 Then
				existe_note(numeros_midi_orgue(i)) = True
			End If
		Next

	End Sub
	Private Sub mode42_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mode42.CheckStateChanged

		' Ignores the change while the designer sets the initial state.
		If isInitializingComponent Then
			Exit Sub
		End If
		Dim i As Integer


		' The 42-note layout unchecks Option32 and disables the demo. It puts 13 fixed pitches (49
		' to 89) at indices 0 to 12, the three user pitches at 13 to 15, and the 29-note scale,
		' shifted up by 16 places, at 16 to 44.
		If mode42.CheckState = 1 Then
			If Option32.CheckState = 1 Then
				Option32.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			Prog_demo.Enabled = False
			numeros_midi_orgue(0) = 49
			numeros_midi_orgue(1) = 51
			numeros_midi_orgue(2) = 52
			numeros_midi_orgue(3) = 54
			numeros_midi_orgue(4) = 56
			numeros_midi_orgue(5) = 58
			numeros_midi_orgue(6) = 59
			numeros_midi_orgue(7) = 61

			numeros_midi_orgue(8) = 63
			numeros_midi_orgue(9) = 85
			numeros_midi_orgue(10) = 87
			numeros_midi_orgue(11) = 88
			numeros_midi_orgue(12) = 89
			numeros_midi_orgue(13) = CInt(Val(note30.Text))
			' An empty or zero field is stored as 255 rather than 0, so the slot is not treated as
			' unused. The loop below then marks existe_note(255).
			If Val(note30.Text) = 0 Then numeros_midi_orgue(13) = 255
			numeros_midi_orgue(14) = CInt(Val(note31.Text))
			If Val(note31.Text) = 0 Then numeros_midi_orgue(14) = 255
			numeros_midi_orgue(15) = CInt(Val(note32.Text))
			If Val(note32.Text) = 0 Then numeros_midi_orgue(15) = 255
			numeros_midi_orgue(16) = 48
			numeros_midi_orgue(17) = 50
			numeros_midi_orgue(18) = 53
			numeros_midi_orgue(19) = 55
			numeros_midi_orgue(20) = 57
			numeros_midi_orgue(21) = 60
			numeros_midi_orgue(22) = 62
			numeros_midi_orgue(23) = 64
			numeros_midi_orgue(24) = 65
			numeros_midi_orgue(25) = 66
			numeros_midi_orgue(26) = 67
			numeros_midi_orgue(27) = 68
			numeros_midi_orgue(28) = 69
			numeros_midi_orgue(29) = 70
			numeros_midi_orgue(30) = 71
			numeros_midi_orgue(31) = 72
			numeros_midi_orgue(32) = 73
			numeros_midi_orgue(33) = 74
			numeros_midi_orgue(34) = 75
			numeros_midi_orgue(35) = 76
			numeros_midi_orgue(36) = 77
			numeros_midi_orgue(37) = 78
			numeros_midi_orgue(38) = 79
			numeros_midi_orgue(39) = 80
			numeros_midi_orgue(40) = 81
			numeros_midi_orgue(41) = 82
			numeros_midi_orgue(42) = 83
			numeros_midi_orgue(43) = 84
			numeros_midi_orgue(44) = 86
			If option32N.Enabled = False Then
				option32N.Enabled = True
			End If
			' Relabels Form2 so its three fields are shown as notes 43 to 45.
			Form2.DefInstance.Text = "Notes optionnelles 42 notes"
			Form2.DefInstance.Frame1.Text = "Numéros midi des notes ajoutées au 42"
			Form2.DefInstance.Label6.Text = "Note 45"
			Form2.DefInstance.Label5.Text = "Note 44"
			Form2.DefInstance.Label1.Text = "Note 43"
		Else
			' Leaving 42-note mode unchecks channel index 9 and restores the 29-note table. That
			' call rebuilds existe_note itself, and the loop below rebuilds it again.
			If Midi_channel(9).CheckState = 1 Then
				Midi_channel(9).CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			Def_notes_base()
		End If


		For i = 0 To 255
			existe_note(i) = False
		Next

		For i = 0 To 44
			If numeros_midi_orgue(i) <> 0 Then
				existe_note(numeros_midi_orgue(i)) = True
			End If
		Next
		' A program already loaded was built with the old table, so the button becomes
		' "Rafraichir" and the user is asked to reload the same MIDI file.
		If programmer.Enabled = True Then
			programmer.Text = "Rafraichir"
			service_message.AppendText(vbNewLine & "Cliquer Rafraichir pour recharger le même fichier midi")
		End If
	End Sub

End Class
