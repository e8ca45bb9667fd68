' Configuration dialog for the card. It covers the speed sensor mode (Check5, Check6 or a divisor
' in Text1), the output order table, the emitted commands, the note filler, the MIDI output and
' the instrument table. Control handlers keep the speed-sensor controls consistent and choose
' table files through Form1's shared open dialog. Valider compares each group with the last values
' sent (the etat_ variables) and calls the matching Form1 routine only for groups that changed or
' whose file was chosen again. Option Compare Text makes the combo text tests, such as "Défaut",
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class Form9
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Default instance that other forms reach through DefInstance.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Form9
    Private Shared m_InitializingDefInstance As Boolean
    Dim visualControls() As String = New String() {"components", "ToolTipMain", "Check4", "Frame5", "Valider", "Combo4", "Combo2", "Label7", "Label8", "Frame4", "Check3", "Check2", "Check1", "Frame3", "Combo1", "Label2", "Frame2", "Text1", "Check6", "Check5", "Label9", "Label6", "Label5", "Label4", "Label3", "Label1", "Image1", "Frame1"}
	Dim divn As Boolean 'vrai si volume pour diminution par volume /1
	Dim modif_cmd As Boolean 'vrai si modif cmdes
	Dim modif_nf As Boolean 'vrai si modif nf
	Dim modif_relais As Boolean 'vrai si modif relais
	Dim modif_sortie As Boolean 'vrai si modif sortie midi
	Dim modif_vit As Boolean 'vrai si modif vitesse
	Dim modif_table As Boolean 'vrai si modif table selectionnee
	Dim val_modif_relais As Boolean 'vrai si ordre sortie validée
	Dim val_modif_table As Boolean 'vrai si table selectionnee validée
    Dim fichin_relais As String = ""
	Dim fichin_instrus As String = ""
    Private isInitializingComponent As Boolean

    Public Shared Property DefInstance() As Form9
        Get
            ' A closed form is disposed, so the next access builds a fresh one instead of
            ' returning the dead instance.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' Tells New that this construction is the default instance, so it registers
                ' itself.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = CreateInstance()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As Form9)
            m_vb6FormDefInstance = value
        End Set
    End Property
    Public Shared Function CreateInstance() As Form9
        Dim theInstance As New Form9()
        CreateInstance = theInstance
    End Function
	
	Public Sub ReLoadForm(ByVal addEvents As Boolean)
		If addEvents Then
			AddHandler MyBase.KeyDown, AddressOf Form_KeyDown
			AddHandler MyBase.FormClosing, AddressOf Form_FormClosing
			AddHandler MyBase.Closed, AddressOf Form_Closed
		End If
	End Sub
	
	Public Sub New()
		MyBase.New()
		' Only the first instance can become the default: one built through DefInstance, or the
		' first one when this form is the program's start-up type.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				'For the start-up form, the first instance created is the default instance.
				If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint IsNot Nothing AndAlso System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
					m_vb6FormDefInstance = Me
				End If
			End If
		End If
        ' The change handlers test this flag, so check states set by the designer do not trigger
        ' the interlocks.
        isInitializingComponent = True
		'This call is required by the Windows Form Designer.
        InitializeComponent()
        isInitializingComponent = False
        ' With False nothing is attached, because the Handles clauses already wire these events.
        ReLoadForm(False)
    End Sub
	
	Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		' KeyData holds Shift as &H10000, Control as &H20000 and Alt as &H40000, so dividing gives
		' 1, 2 or 4, rounded to Integer. For example, Alt+Z is &H4005A, which gives 4.0014 and
		' rounds to 4.
		Dim Shift As Integer = eventArgs.KeyData / &H10000
        ' The = test is evaluated before And, so this is Shift And 4 And (True, which is -1, or
        ' False, which is 0). It is nonzero only when Alt is held and the key is Z. The default
        ' button is No.
        If Shift And 4 And KeyCode = System.Windows.Forms.Keys.Z Then
            Dim R As DialogResult
            R = MessageBox.Show("Attention !" + ControlChars.CrLf + "- Tous les paramètres seront réinitialisés à leur valeurs par défaut" + ControlChars.CrLf + "- Les différentes tables seront effacées (ordre des sorties, instruments midi ...)" + ControlChars.CrLf + "- Et la sortie midi revient en D9", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2)
            If R = DialogResult.Yes Then
                Form1.DefInstance.init_params_click()
            End If
        End If
        If Shift And 4 And KeyCode = System.Windows.Forms.Keys.O Then
			Form1.DefInstance.Lect_odometre_click()
			' Opens the odometer window 30 pixels right of and 30 pixels above this form.
			Form5.DefInstance.Location = New System.Drawing.Point(Me.Location.X + 30, Me.Location.Y - 30)
			Form5.DefInstance.Show
        End If
        If Shift And 4 And KeyCode = System.Windows.Forms.Keys.E Then
			Form1.DefInstance.read_EEPROM()
			Form6.DefInstance.Location = New System.Drawing.Point(Me.Location.X + 30, Me.Location.Y - 30)
			Form6.DefInstance.Show
        End If
		' The key is marked handled only when KeyCode is 0, so ordinary keys still reach the
		' controls.
		eventArgs.Handled = KeyCode = 0
    End Sub
	
	''' <summary>
	''' This uses Form1's shared dialog, so the FilterIndex set by the caller applies here. It
	''' returns the file chosen, or "" when the dialog is cancelled.
	''' </summary>
	Function nom_fich_params() As String
		Form1.DefInstance.OpenFileDialog1.Filter = "Fichiers (*.sor)|*.sor|Fichiers (*.txt)|*.txt|Tous les fichiers (*.*)|*.*"
		Form1.DefInstance.OpenFileDialog1.InitialDirectory = inpout.mesdoc_dir & "\ProCaP II\Params"
		nom_fich_params = ""
		If Form1.DefInstance.OpenFileDialog1.ShowDialog() = DialogResult.OK Then nom_fich_params = Form1.DefInstance.OpenFileDialog1.FileName
	End Function
	
	Private Sub Check5_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check5.CheckStateChanged
        If isInitializingComponent Then
            Exit Sub
        End If
		' divn separates an uncheck caused by typing a divisor, which must keep the text, from the
		' user unchecking the box.
		If divn = False Or Check5.CheckState = 1 Then Text1.Text = ""
        'Si le check6 est checké et que l'on décoche le cheque5 => décoche le check 6
		If Check5.CheckState = 0 And Check6.CheckState = 1 Then Check6.CheckState = 0
		If Check5.CheckState = 1 Then divn = False
		
	End Sub
	
	Private Sub Check6_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check6.CheckStateChanged
        If isInitializingComponent Then
            Exit Sub
        End If
		' Check6 is only allowed together with Check5, so checking it alone is undone at once.
		If Check5.CheckState = 0 Then Check6.CheckState = 0
		
	End Sub
	
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        If isInitializingComponent Then
            Exit Sub
        End If
		' A non-empty entry switches to divisor mode. divn is set first so the Check5 handler,
		' fired by the uncheck below, does not erase the text just typed.
		If Text1.Text <> "" Then
			divn = True
			If Check5.CheckState = 1 Then Check5.CheckState = 0
			If Check6.CheckState = 1 Then Check6.CheckState = 0
		End If
		
	End Sub
	
	Private Sub modif_capt_vit()
		' Both boxes call tachydef_F9, Check5 alone calls tachy2_F9, and a divisor of 1 calls
		' tachy4_F9. A larger divisor is sent minus one, so "4" gives prog_div(3). A non-numeric
		' entry has Val 0, matches no branch, and is still recorded.
		If Check5.CheckState = 1 And Check6.CheckState = 1 Then
			Form1.DefInstance.tachydef_F9()
		ElseIf Check5.CheckState = 1 And Check6.CheckState = 0 Then 
			Form1.DefInstance.tachy2_F9()
		ElseIf Check5.CheckState = 0 And Check6.CheckState = 0 And Val(Text1.Text) = 1 Then 
			Form1.DefInstance.tachy4_F9()
		ElseIf Val(Text1.Text) > 1 Then 
			Form1.DefInstance.prog_div((Val(Text1.Text) - 1))
		End If
		' Records what was applied so valider_Click resends this group only after it changes.
		etat_5 = Check5.CheckState
		etat_6 = Check6.CheckState
		etat_div = Text1.Text
		modif_vit = True
	End Sub
	
	Private Sub modif_ordre_relais()
		' A table whose file was not chosen is not sent.
		If Combo1.Text <> "Défaut" And fichin_relais = "" Then Exit Sub
		' Any other Combo1 text sends nothing but is still recorded as applied.
		If Combo1.Text = "Défaut" Then
			Form1.DefInstance.efface_table_F9()
		ElseIf Combo1.Text = "Table 29-32" Then 
			Form1.DefInstance.ordre_sorties_29_32_F9(fichin_relais)
		ElseIf Combo1.Text = "Table 42-45" Then 
			Form1.DefInstance.ordre_sorties_42_F9(fichin_relais)
		End If
		etat_cmb1 = Combo1.Text
		modif_relais = True
	End Sub
	
	Private Sub modif_commandes()
        ' Check1 and Check2 choose the relay and MIDI routines, and Check4 picks the mute
        ' variants. With both Check1 and Check2 off, no branch matches and nothing is sent.
        If Check1.CheckState = 1 And Check2.CheckState = 1 And Check4.CheckState = 0 Then
            Form1.DefInstance.cde_relais_midi_F9()
        ElseIf Check1.CheckState = 1 And Check2.CheckState = 0 And Check4.CheckState = 0 Then
            Form1.DefInstance.cde_relais_seuls_F9()
        ElseIf Check1.CheckState = 1 And Check2.CheckState = 0 And Check4.CheckState = 1 Then
            Form1.DefInstance.cde_mute_relais_RF_F9()
        ElseIf Check1.CheckState = 0 And Check2.CheckState = 1 And Check4.CheckState = 0 Then
            Form1.DefInstance.cde_midi_seul_F9()
        ElseIf Check1.CheckState = 0 And Check2.CheckState = 1 And Check4.CheckState = 1 Then
            Form1.DefInstance.cde_mute_midi_RF_F9()
        ElseIf Check1.CheckState = 1 And Check2.CheckState = 1 And Check4.CheckState = 1 Then
            Form1.DefInstance.cde_mute_relais_midi_RF_F9()
        End If
        ' The states are recorded even when no branch matched.
        etat_1 = Check1.CheckState
        etat_2 = Check2.CheckState
        etat_4 = Check4.CheckState
        modif_cmd = True
    End Sub
	
	Private Sub modif_note_filler()
		' Check3 turns the note filler on or off.
		If Check3.CheckState = 1 Then
			Form1.DefInstance.active_nf_F9()
		Else
			Form1.DefInstance.desactive_nf_F9()
		End If
		etat_3 = Check3.CheckState
		modif_nf = True
	End Sub
	
	Private Sub modif_sortie_midi()
		' Only "D9" and "TX" send anything; other text is still recorded.
		If Combo4.Text = "D9" Then
			Form1.DefInstance.sortie_midi_D9_F9()
		ElseIf Combo4.Text = "TX" Then 
			Form1.DefInstance.sortie_midi_TX_F9()
		End If
		etat_cmb4 = Combo4.Text
		modif_sortie = True
	End Sub
	
	Private Sub modif_table_instrus()
		' "Liste perso" without a chosen file sends nothing, leaving modif_table False.
		If Combo2.Text = "Liste perso" And fichin_instrus = "" Then Exit Sub
		If Combo2.Text = "Défaut" Then
			Form1.DefInstance.efface_table_instrus_F9()
		ElseIf Combo2.Text = "Liste perso" Then 
			Form1.DefInstance.table_instruments_F9(fichin_instrus)
		ElseIf Combo2.Text = "Aucun" Then 
			Form1.DefInstance.Aucun_instrument_F9()
		End If
		etat_cmb2 = Combo2.Text
		modif_table = True
	End Sub
	
	Private Sub valider_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Valider.Click
		Dim R As DialogResult
		' These warnings only inform; the groups below are still processed.
		If Check5.CheckState = 0 And Check6.CheckState = 0 And Text1.Text = "" Then R = MessageBox.Show("Définir une configuration du capteur de vitesse" + ControlChars.CrLf, Application.ProductName, MessageBoxButtons.OK)
		If Check1.CheckState = 0 And Check2.CheckState = 0 Then R = MessageBox.Show("Définir les commandes émises" + ControlChars.CrLf, Application.ProductName, MessageBoxButtons.OK)
		' Each group is sent only when it differs from its recorded state.
		If Check5.CheckState <> etat_5 Or (Check6.CheckState <> etat_6) Or (Text1.Text <> etat_div) Then modif_capt_vit()
		' The val_ flags force a resend when a file was chosen or the same entry was reselected,
		' even if the combo text is unchanged.
		If (Combo1.Text <> etat_cmb1) Or (val_modif_relais = True) Then modif_ordre_relais()
		If Check1.CheckState <> etat_1 Or (Check2.CheckState <> etat_2) Or (Check4.CheckState <> etat_4) Then modif_commandes()
		If (Check3.CheckState <> etat_3) Then modif_note_filler()
		If (Combo4.Text <> etat_cmb4) Then modif_sortie_midi()
		If (Combo2.Text <> etat_cmb2) Or (val_modif_table = True) Then modif_table_instrus()
		' If every group was skipped, or returned early for lack of a file, the user is told
		' nothing changed.
		If modif_vit = False And modif_relais = False And modif_cmd = False And modif_nf = False And modif_sortie = False And modif_table = False Then
			Form1.DefInstance.service_message.AppendText(vbCrLf & "Aucune modification apportée")
			wait(500)
		End If
		' Every flag is cleared so the next click starts fresh.
		modif_vit = False
		modif_relais = False
		modif_cmd = False
		modif_nf = False
		modif_sortie = False
		modif_table = False
        val_modif_relais = False
        val_modif_table = False
    End Sub
	
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        ' The dialog opens only while the form is shown, so setting the combo before Show asks for
        ' no file.
        If Me.Visible Then
            If (Combo1.Text <> "Défaut") Then
                Form1.DefInstance.OpenFileDialog1.FilterIndex = 1
                fichin_relais = nom_fich_params()
                ' The flag is set even if the dialog was cancelled. The empty file name then makes
                ' modif_ordre_relais return without sending.
                val_modif_relais = True
            End If
        End If

        ' Reselecting the entry already applied still marks a resend.
        If Combo1.Text = etat_cmb1 Then
            val_modif_relais = True
        End If
    End Sub
	
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If Me.Visible Then
            If (Combo2.Text = "Liste perso") Then
                ' FilterIndex 2 preselects *.txt, while the relay table uses 1, which is *.sor.
                Form1.DefInstance.OpenFileDialog1.FilterIndex = 2
                fichin_instrus = nom_fich_params()
                val_modif_table = True
            End If
        End If

        If Combo2.Text = etat_cmb2 Then
            val_modif_table = True
        End If
    End Sub
	
	Private Sub Form_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		' Cancel is read and written back unchanged, so closing is never blocked. Only the prompt
		' is added to Form1's message box.
		Dim Cancel As Integer = IIf(eventArgs.Cancel, 1, 0)
		Dim UnloadMode As Integer = eventArgs.CloseReason
		Form1.DefInstance.service_message.AppendText(vbCrLf & "Sélectionner un fichier midi ou une opération carte")
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub Form_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
	End Sub
End Class
