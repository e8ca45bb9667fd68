Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.Liste1_Percus = New System.Windows.Forms.ListBox()
        Me.Liste2 = New System.Windows.Forms.ListBox()
        Me.Liste1 = New System.Windows.Forms.ListBox()
        Me.Copier_carte = New System.Windows.Forms.Button()
        Me.Tester_carte = New System.Windows.Forms.Button()
        Me.Effacer_carte = New System.Windows.Forms.Button()
        Me.Infos_carte = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pseudoMidi = New System.Windows.Forms.CheckBox()
        Me.mode42 = New System.Windows.Forms.CheckBox()
        Me.Titre = New System.Windows.Forms.TextBox()
        Me.Option32 = New System.Windows.Forms.CheckBox()
        Me.choixb = New System.Windows.Forms.CheckBox()
        Me.choixa = New System.Windows.Forms.CheckBox()
        Me.port = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.programmer = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.raz_canaux = New System.Windows.Forms.Button()
        Me._Midi_channel_15 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_14 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_13 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_12 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_11 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_10 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_9 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_8 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_7 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_6 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_5 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_4 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_3 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_2 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_1 = New System.Windows.Forms.CheckBox()
        Me._Midi_channel_0 = New System.Windows.Forms.CheckBox()
        Me._num_canal_15 = New System.Windows.Forms.Label()
        Me._num_canal_14 = New System.Windows.Forms.Label()
        Me._num_canal_13 = New System.Windows.Forms.Label()
        Me._num_canal_12 = New System.Windows.Forms.Label()
        Me._num_canal_11 = New System.Windows.Forms.Label()
        Me._num_canal_10 = New System.Windows.Forms.Label()
        Me._num_canal_9 = New System.Windows.Forms.Label()
        Me._num_canal_8 = New System.Windows.Forms.Label()
        Me._num_canal_7 = New System.Windows.Forms.Label()
        Me._num_canal_6 = New System.Windows.Forms.Label()
        Me._num_canal_5 = New System.Windows.Forms.Label()
        Me._num_canal_4 = New System.Windows.Forms.Label()
        Me._num_canal_3 = New System.Windows.Forms.Label()
        Me._num_canal_2 = New System.Windows.Forms.Label()
        Me._num_canal_1 = New System.Windows.Forms.Label()
        Me._num_canal_0 = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.Fichier = New System.Windows.Forms.ToolStripMenuItem()
        Me.Ouvre_midi = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sauve_midi = New System.Windows.Forms.ToolStripMenuItem()
        Me.traite_midi = New System.Windows.Forms.ToolStripMenuItem()
        Me.separe00 = New System.Windows.Forms.ToolStripSeparator()
        Me.quitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.Programmation = New System.Windows.Forms.ToolStripMenuItem()
        Me.Atmega328 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Prog_Uno = New System.Windows.Forms.ToolStripMenuItem()
        Me.Prog_Duemilanove = New System.Windows.Forms.ToolStripMenuItem()
        Me.Prog_Nano = New System.Windows.Forms.ToolStripMenuItem()
        Me.Prog_Nano_N = New System.Windows.Forms.ToolStripMenuItem()
        Me.Prog_emul = New System.Windows.Forms.ToolStripMenuItem()
        Me.Prog_ISP = New System.Windows.Forms.ToolStripMenuItem()
        Me.Prog_emulateur = New System.Windows.Forms.ToolStripMenuItem()
        Me.separe0 = New System.Windows.Forms.ToolStripSeparator()
        Me.fenetre_params = New System.Windows.Forms.ToolStripMenuItem()
        Me.separe_soft = New System.Windows.Forms.ToolStripSeparator()
        Me.Prog_demo = New System.Windows.Forms.ToolStripMenuItem()
        Me.separe2 = New System.Windows.Forms.ToolStripSeparator()
        Me.option32N = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.gen_fich_emul = New System.Windows.Forms.ToolStripMenuItem()
        Me.Apropos1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Liste_tran = New System.Windows.Forms.ListBox()
        Me.aligne_note = New System.Windows.Forms.TextBox()
        Me.separe_note = New System.Windows.Forms.TextBox()
        Me.Check_boucle = New System.Windows.Forms.CheckBox()
        Me.Check_marque = New System.Windows.Forms.CheckBox()
        Me.valdiv = New System.Windows.Forms.TextBox()
        Me.morceauAB = New System.Windows.Forms.TextBox()
        Me.msg_variable = New System.Windows.Forms.TextBox()
        Me.note32 = New System.Windows.Forms.TextBox()
        Me.note31 = New System.Windows.Forms.TextBox()
        Me.note30 = New System.Windows.Forms.TextBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Processeur = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Delai_init_demo = New System.Windows.Forms.TextBox()
        Me.Delai_init = New System.Windows.Forms.TextBox()
        Me.Pas_ech = New System.Windows.Forms.TextBox()
        Me.vitesse = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.voyant_cx = New System.Windows.Forms.Button()
        Me.service_message = New System.Windows.Forms.TextBox()
        Me.gauge1 = New System.Windows.Forms.ProgressBar()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Liste_prgc = New System.Windows.Forms.ListBox()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.SComm1 = New AxSCommLib.AxSComm()
        Me.SysInfo = New AxSysInfoLib.AxSysInfo()
        Me.Liste_fichiers = New System.Windows.Forms.ListBox()
        Me.RepSurSD = New System.Windows.Forms.CheckBox()
        Me.Frame2.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        CType(Me.SComm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SysInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Liste1_Percus
        '
        Me.Liste1_Percus.AllowDrop = True
        Me.Liste1_Percus.BackColor = System.Drawing.SystemColors.Window
        Me.Liste1_Percus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Liste1_Percus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Liste1_Percus.Location = New System.Drawing.Point(183, 411)
        Me.Liste1_Percus.Name = "Liste1_Percus"
        Me.Liste1_Percus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Liste1_Percus.Size = New System.Drawing.Size(96, 30)
        Me.Liste1_Percus.Sorted = True
        Me.Liste1_Percus.TabIndex = 81
        Me.ToolTipMain.SetToolTip(Me.Liste1_Percus, "NoteOn en PasY")
        Me.Liste1_Percus.Visible = False
        '
        'Liste2
        '
        Me.Liste2.AllowDrop = True
        Me.Liste2.BackColor = System.Drawing.SystemColors.Window
        Me.Liste2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Liste2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Liste2.Location = New System.Drawing.Point(100, 411)
        Me.Liste2.Name = "Liste2"
        Me.Liste2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Liste2.Size = New System.Drawing.Size(66, 30)
        Me.Liste2.Sorted = True
        Me.Liste2.TabIndex = 43
        Me.ToolTipMain.SetToolTip(Me.Liste2, "NoteOn en PasY")
        Me.Liste2.Visible = False
        '
        'Liste1
        '
        Me.Liste1.AllowDrop = True
        Me.Liste1.BackColor = System.Drawing.SystemColors.Window
        Me.Liste1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Liste1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Liste1.Location = New System.Drawing.Point(15, 411)
        Me.Liste1.Name = "Liste1"
        Me.Liste1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Liste1.Size = New System.Drawing.Size(74, 30)
        Me.Liste1.Sorted = True
        Me.Liste1.TabIndex = 2
        Me.ToolTipMain.SetToolTip(Me.Liste1, "NoteOn en PasY")
        Me.Liste1.Visible = False
        '
        'Copier_carte
        '
        Me.Copier_carte.AllowDrop = True
        Me.Copier_carte.BackColor = System.Drawing.SystemColors.Control
        Me.Copier_carte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copier_carte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Copier_carte.Location = New System.Drawing.Point(389, 24)
        Me.Copier_carte.Name = "Copier_carte"
        Me.Copier_carte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Copier_carte.Size = New System.Drawing.Size(97, 25)
        Me.Copier_carte.TabIndex = 26
        Me.Copier_carte.Text = "Copier"
        Me.Copier_carte.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Copier_carte.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.Copier_carte, "Copie un morceau d'une carte sur une autre")
        Me.Copier_carte.UseVisualStyleBackColor = False
        '
        'Tester_carte
        '
        Me.Tester_carte.AllowDrop = True
        Me.Tester_carte.BackColor = System.Drawing.SystemColors.Control
        Me.Tester_carte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tester_carte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Tester_carte.Location = New System.Drawing.Point(265, 24)
        Me.Tester_carte.Name = "Tester_carte"
        Me.Tester_carte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tester_carte.Size = New System.Drawing.Size(97, 25)
        Me.Tester_carte.TabIndex = 25
        Me.Tester_carte.Text = "Tester"
        Me.Tester_carte.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Tester_carte.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.Tester_carte, "Teste une carte en écrivant puis relisant les motifs complémentaires 0x55 et 0xAA")
        Me.Tester_carte.UseVisualStyleBackColor = False
        '
        'Effacer_carte
        '
        Me.Effacer_carte.AllowDrop = True
        Me.Effacer_carte.BackColor = System.Drawing.SystemColors.Control
        Me.Effacer_carte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Effacer_carte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Effacer_carte.Location = New System.Drawing.Point(140, 25)
        Me.Effacer_carte.Name = "Effacer_carte"
        Me.Effacer_carte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Effacer_carte.Size = New System.Drawing.Size(97, 25)
        Me.Effacer_carte.TabIndex = 24
        Me.Effacer_carte.Text = "Effacer"
        Me.Effacer_carte.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Effacer_carte.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.Effacer_carte, "Efface une carte en mettant tous les bits à 1")
        Me.Effacer_carte.UseVisualStyleBackColor = False
        '
        'Infos_carte
        '
        Me.Infos_carte.AllowDrop = True
        Me.Infos_carte.BackColor = System.Drawing.SystemColors.Control
        Me.Infos_carte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infos_carte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Infos_carte.Location = New System.Drawing.Point(20, 25)
        Me.Infos_carte.Name = "Infos_carte"
        Me.Infos_carte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Infos_carte.Size = New System.Drawing.Size(97, 25)
        Me.Infos_carte.TabIndex = 23
        Me.Infos_carte.Text = "Infos"
        Me.Infos_carte.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Infos_carte.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.Infos_carte, "Liste la taille et le contenu d'une carte")
        Me.Infos_carte.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AllowDrop = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(376, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(49, 17)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "20 (PasY)"
        Me.ToolTipMain.SetToolTip(Me.Label11, "Poinçon en PasY")
        '
        'pseudoMidi
        '
        Me.pseudoMidi.AllowDrop = True
        Me.pseudoMidi.BackColor = System.Drawing.SystemColors.Control
        Me.pseudoMidi.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.pseudoMidi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pseudoMidi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pseudoMidi.Location = New System.Drawing.Point(230, 128)
        Me.pseudoMidi.Name = "pseudoMidi"
        Me.pseudoMidi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pseudoMidi.Size = New System.Drawing.Size(80, 27)
        Me.pseudoMidi.TabIndex = 80
        Me.pseudoMidi.Text = "P midi"
        Me.pseudoMidi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipMain.SetToolTip(Me.pseudoMidi, "Mode pseudo midi")
        Me.pseudoMidi.UseVisualStyleBackColor = False
        '
        'mode42
        '
        Me.mode42.AllowDrop = True
        Me.mode42.BackColor = System.Drawing.SystemColors.Control
        Me.mode42.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.mode42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mode42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.mode42.Location = New System.Drawing.Point(408, 128)
        Me.mode42.Name = "mode42"
        Me.mode42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mode42.Size = New System.Drawing.Size(81, 27)
        Me.mode42.TabIndex = 39
        Me.mode42.Text = "42 notes"
        Me.mode42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipMain.SetToolTip(Me.mode42, "Mode 42 notes")
        Me.mode42.UseVisualStyleBackColor = False
        '
        'Titre
        '
        Me.Titre.AcceptsReturn = True
        Me.Titre.AllowDrop = True
        Me.Titre.BackColor = System.Drawing.SystemColors.Window
        Me.Titre.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Titre.ForeColor = System.Drawing.Color.Black
        Me.Titre.Location = New System.Drawing.Point(389, 30)
        Me.Titre.MaxLength = 10
        Me.Titre.Multiline = True
        Me.Titre.Name = "Titre"
        Me.Titre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Titre.Size = New System.Drawing.Size(100, 19)
        Me.Titre.TabIndex = 38
        Me.Titre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTipMain.SetToolTip(Me.Titre, "Titre qui sera enregistré dans la carte")
        '
        'Option32
        '
        Me.Option32.AllowDrop = True
        Me.Option32.BackColor = System.Drawing.SystemColors.Control
        Me.Option32.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Option32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option32.Location = New System.Drawing.Point(322, 128)
        Me.Option32.Name = "Option32"
        Me.Option32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option32.Size = New System.Drawing.Size(78, 27)
        Me.Option32.TabIndex = 30
        Me.Option32.Text = "32 notes"
        Me.Option32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipMain.SetToolTip(Me.Option32, "Mode 32 notes")
        Me.Option32.UseVisualStyleBackColor = False
        '
        'choixb
        '
        Me.choixb.AllowDrop = True
        Me.choixb.BackColor = System.Drawing.SystemColors.Control
        Me.choixb.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.choixb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.choixb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.choixb.Location = New System.Drawing.Point(117, 128)
        Me.choixb.Name = "choixb"
        Me.choixb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.choixb.Size = New System.Drawing.Size(95, 27)
        Me.choixb.TabIndex = 28
        Me.choixb.Text = "Morceau B"
        Me.choixb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipMain.SetToolTip(Me.choixb, "Programmation du second morceau de la carte")
        Me.choixb.UseVisualStyleBackColor = False
        '
        'choixa
        '
        Me.choixa.AllowDrop = True
        Me.choixa.BackColor = System.Drawing.SystemColors.Control
        Me.choixa.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.choixa.Checked = True
        Me.choixa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.choixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.choixa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.choixa.Location = New System.Drawing.Point(6, 128)
        Me.choixa.Name = "choixa"
        Me.choixa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.choixa.Size = New System.Drawing.Size(95, 27)
        Me.choixa.TabIndex = 27
        Me.choixa.Text = "Morceau A"
        Me.choixa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipMain.SetToolTip(Me.choixa, "Programmation du premier morceau de la carte")
        Me.choixa.UseVisualStyleBackColor = False
        '
        'port
        '
        Me.port.AcceptsReturn = True
        Me.port.AllowDrop = True
        Me.port.BackColor = System.Drawing.SystemColors.Window
        Me.port.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.port.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.port.ForeColor = System.Drawing.SystemColors.WindowText
        Me.port.Location = New System.Drawing.Point(444, 95)
        Me.port.MaxLength = 0
        Me.port.Name = "port"
        Me.port.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.port.Size = New System.Drawing.Size(27, 20)
        Me.port.TabIndex = 17
        Me.port.Text = "3"
        Me.port.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTipMain.SetToolTip(Me.port, "Port auquel est raccordée la carte")
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.AllowDrop = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(329, 60)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.ReadOnly = True
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(33, 21)
        Me.Text1.TabIndex = 15
        Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTipMain.SetToolTip(Me.Text1, "Temps de programmation estimé")
        '
        'programmer
        '
        Me.programmer.AllowDrop = True
        Me.programmer.BackColor = System.Drawing.SystemColors.Control
        Me.programmer.Enabled = False
        Me.programmer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.programmer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.programmer.Location = New System.Drawing.Point(387, 59)
        Me.programmer.Name = "programmer"
        Me.programmer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.programmer.Size = New System.Drawing.Size(102, 25)
        Me.programmer.TabIndex = 1
        Me.programmer.Text = "Programmer"
        Me.programmer.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.programmer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.programmer, "Lance la programmation de la carte")
        Me.programmer.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AllowDrop = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(369, 33)
        Me.Label4.TabIndex = 3
        Me.ToolTipMain.SetToolTip(Me.Label4, "Fichier midi à transférer sur la carte")
        '
        'Frame2
        '
        Me.Frame2.AllowDrop = True
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.raz_canaux)
        Me.Frame2.Controls.Add(Me._Midi_channel_15)
        Me.Frame2.Controls.Add(Me._Midi_channel_14)
        Me.Frame2.Controls.Add(Me._Midi_channel_13)
        Me.Frame2.Controls.Add(Me._Midi_channel_12)
        Me.Frame2.Controls.Add(Me._Midi_channel_11)
        Me.Frame2.Controls.Add(Me._Midi_channel_10)
        Me.Frame2.Controls.Add(Me._Midi_channel_9)
        Me.Frame2.Controls.Add(Me._Midi_channel_8)
        Me.Frame2.Controls.Add(Me._Midi_channel_7)
        Me.Frame2.Controls.Add(Me._Midi_channel_6)
        Me.Frame2.Controls.Add(Me._Midi_channel_5)
        Me.Frame2.Controls.Add(Me._Midi_channel_4)
        Me.Frame2.Controls.Add(Me._Midi_channel_3)
        Me.Frame2.Controls.Add(Me._Midi_channel_2)
        Me.Frame2.Controls.Add(Me._Midi_channel_1)
        Me.Frame2.Controls.Add(Me._Midi_channel_0)
        Me.Frame2.Controls.Add(Me._num_canal_15)
        Me.Frame2.Controls.Add(Me._num_canal_14)
        Me.Frame2.Controls.Add(Me._num_canal_13)
        Me.Frame2.Controls.Add(Me._num_canal_12)
        Me.Frame2.Controls.Add(Me._num_canal_11)
        Me.Frame2.Controls.Add(Me._num_canal_10)
        Me.Frame2.Controls.Add(Me._num_canal_9)
        Me.Frame2.Controls.Add(Me._num_canal_8)
        Me.Frame2.Controls.Add(Me._num_canal_7)
        Me.Frame2.Controls.Add(Me._num_canal_6)
        Me.Frame2.Controls.Add(Me._num_canal_5)
        Me.Frame2.Controls.Add(Me._num_canal_4)
        Me.Frame2.Controls.Add(Me._num_canal_3)
        Me.Frame2.Controls.Add(Me._num_canal_2)
        Me.Frame2.Controls.Add(Me._num_canal_1)
        Me.Frame2.Controls.Add(Me._num_canal_0)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(522, 24)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(97, 230)
        Me.Frame2.TabIndex = 47
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Canaux midi"
        Me.ToolTipMain.SetToolTip(Me.Frame2, "Canaux midi sélectionnés" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Si aucune case n'est cochée ils" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sont tous transférés sur carte")
        '
        'raz_canaux
        '
        Me.raz_canaux.Location = New System.Drawing.Point(8, 209)
        Me.raz_canaux.Name = "raz_canaux"
        Me.raz_canaux.Size = New System.Drawing.Size(80, 12)
        Me.raz_canaux.TabIndex = 80
        Me.ToolTipMain.SetToolTip(Me.raz_canaux, "Raz sélection")
        Me.raz_canaux.UseVisualStyleBackColor = True
        '
        '_Midi_channel_15
        '
        Me._Midi_channel_15.AllowDrop = True
        Me._Midi_channel_15.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_15.Location = New System.Drawing.Point(72, 187)
        Me._Midi_channel_15.Name = "_Midi_channel_15"
        Me._Midi_channel_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_15.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_15.TabIndex = 63
        Me._Midi_channel_15.Text = "Check1"
        Me._Midi_channel_15.UseVisualStyleBackColor = False
        '
        '_Midi_channel_14
        '
        Me._Midi_channel_14.AllowDrop = True
        Me._Midi_channel_14.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_14.Location = New System.Drawing.Point(72, 163)
        Me._Midi_channel_14.Name = "_Midi_channel_14"
        Me._Midi_channel_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_14.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_14.TabIndex = 62
        Me._Midi_channel_14.Text = "Check1"
        Me._Midi_channel_14.UseVisualStyleBackColor = False
        '
        '_Midi_channel_13
        '
        Me._Midi_channel_13.AllowDrop = True
        Me._Midi_channel_13.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_13.Location = New System.Drawing.Point(72, 139)
        Me._Midi_channel_13.Name = "_Midi_channel_13"
        Me._Midi_channel_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_13.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_13.TabIndex = 61
        Me._Midi_channel_13.Text = "Check1"
        Me._Midi_channel_13.UseVisualStyleBackColor = False
        '
        '_Midi_channel_12
        '
        Me._Midi_channel_12.AllowDrop = True
        Me._Midi_channel_12.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_12.Location = New System.Drawing.Point(72, 115)
        Me._Midi_channel_12.Name = "_Midi_channel_12"
        Me._Midi_channel_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_12.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_12.TabIndex = 60
        Me._Midi_channel_12.Text = "Check1"
        Me._Midi_channel_12.UseVisualStyleBackColor = False
        '
        '_Midi_channel_11
        '
        Me._Midi_channel_11.AllowDrop = True
        Me._Midi_channel_11.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_11.Location = New System.Drawing.Point(72, 91)
        Me._Midi_channel_11.Name = "_Midi_channel_11"
        Me._Midi_channel_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_11.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_11.TabIndex = 59
        Me._Midi_channel_11.Text = "Check1"
        Me._Midi_channel_11.UseVisualStyleBackColor = False
        '
        '_Midi_channel_10
        '
        Me._Midi_channel_10.AllowDrop = True
        Me._Midi_channel_10.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_10.Location = New System.Drawing.Point(72, 67)
        Me._Midi_channel_10.Name = "_Midi_channel_10"
        Me._Midi_channel_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_10.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_10.TabIndex = 58
        Me._Midi_channel_10.Text = "Check1"
        Me._Midi_channel_10.UseVisualStyleBackColor = False
        '
        '_Midi_channel_9
        '
        Me._Midi_channel_9.AllowDrop = True
        Me._Midi_channel_9.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_9.Location = New System.Drawing.Point(72, 43)
        Me._Midi_channel_9.Name = "_Midi_channel_9"
        Me._Midi_channel_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_9.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_9.TabIndex = 57
        Me._Midi_channel_9.Text = "Check1"
        Me._Midi_channel_9.UseVisualStyleBackColor = False
        '
        '_Midi_channel_8
        '
        Me._Midi_channel_8.AllowDrop = True
        Me._Midi_channel_8.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_8.Location = New System.Drawing.Point(72, 19)
        Me._Midi_channel_8.Name = "_Midi_channel_8"
        Me._Midi_channel_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_8.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_8.TabIndex = 56
        Me._Midi_channel_8.Text = "Check1"
        Me._Midi_channel_8.UseVisualStyleBackColor = False
        '
        '_Midi_channel_7
        '
        Me._Midi_channel_7.AllowDrop = True
        Me._Midi_channel_7.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_7.Location = New System.Drawing.Point(23, 187)
        Me._Midi_channel_7.Name = "_Midi_channel_7"
        Me._Midi_channel_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_7.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_7.TabIndex = 55
        Me._Midi_channel_7.Text = "Check1"
        Me._Midi_channel_7.UseVisualStyleBackColor = False
        '
        '_Midi_channel_6
        '
        Me._Midi_channel_6.AllowDrop = True
        Me._Midi_channel_6.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_6.Location = New System.Drawing.Point(23, 163)
        Me._Midi_channel_6.Name = "_Midi_channel_6"
        Me._Midi_channel_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_6.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_6.TabIndex = 54
        Me._Midi_channel_6.Text = "Check1"
        Me._Midi_channel_6.UseVisualStyleBackColor = False
        '
        '_Midi_channel_5
        '
        Me._Midi_channel_5.AllowDrop = True
        Me._Midi_channel_5.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_5.Location = New System.Drawing.Point(23, 139)
        Me._Midi_channel_5.Name = "_Midi_channel_5"
        Me._Midi_channel_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_5.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_5.TabIndex = 53
        Me._Midi_channel_5.Text = "Check1"
        Me._Midi_channel_5.UseVisualStyleBackColor = False
        '
        '_Midi_channel_4
        '
        Me._Midi_channel_4.AllowDrop = True
        Me._Midi_channel_4.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_4.Location = New System.Drawing.Point(23, 115)
        Me._Midi_channel_4.Name = "_Midi_channel_4"
        Me._Midi_channel_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_4.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_4.TabIndex = 52
        Me._Midi_channel_4.Text = "Check1"
        Me._Midi_channel_4.UseVisualStyleBackColor = False
        '
        '_Midi_channel_3
        '
        Me._Midi_channel_3.AllowDrop = True
        Me._Midi_channel_3.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_3.Location = New System.Drawing.Point(23, 91)
        Me._Midi_channel_3.Name = "_Midi_channel_3"
        Me._Midi_channel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_3.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_3.TabIndex = 51
        Me._Midi_channel_3.Text = "Check1"
        Me._Midi_channel_3.UseVisualStyleBackColor = False
        '
        '_Midi_channel_2
        '
        Me._Midi_channel_2.AllowDrop = True
        Me._Midi_channel_2.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_2.Location = New System.Drawing.Point(23, 67)
        Me._Midi_channel_2.Name = "_Midi_channel_2"
        Me._Midi_channel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_2.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_2.TabIndex = 50
        Me._Midi_channel_2.Text = "Check1"
        Me._Midi_channel_2.UseVisualStyleBackColor = False
        '
        '_Midi_channel_1
        '
        Me._Midi_channel_1.AllowDrop = True
        Me._Midi_channel_1.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_1.Location = New System.Drawing.Point(23, 43)
        Me._Midi_channel_1.Name = "_Midi_channel_1"
        Me._Midi_channel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_1.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_1.TabIndex = 49
        Me._Midi_channel_1.Text = "Check1"
        Me._Midi_channel_1.UseVisualStyleBackColor = False
        '
        '_Midi_channel_0
        '
        Me._Midi_channel_0.AllowDrop = True
        Me._Midi_channel_0.BackColor = System.Drawing.SystemColors.Control
        Me._Midi_channel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Midi_channel_0.Location = New System.Drawing.Point(23, 19)
        Me._Midi_channel_0.Name = "_Midi_channel_0"
        Me._Midi_channel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Midi_channel_0.Size = New System.Drawing.Size(17, 15)
        Me._Midi_channel_0.TabIndex = 48
        Me._Midi_channel_0.Text = "Check1"
        Me._Midi_channel_0.UseVisualStyleBackColor = False
        '
        '_num_canal_15
        '
        Me._num_canal_15.AllowDrop = True
        Me._num_canal_15.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_15.Location = New System.Drawing.Point(47, 185)
        Me._num_canal_15.Name = "_num_canal_15"
        Me._num_canal_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_15.Size = New System.Drawing.Size(20, 17)
        Me._num_canal_15.TabIndex = 79
        Me._num_canal_15.Text = "16"
        Me._num_canal_15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_14
        '
        Me._num_canal_14.AllowDrop = True
        Me._num_canal_14.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_14.Location = New System.Drawing.Point(47, 137)
        Me._num_canal_14.Name = "_num_canal_14"
        Me._num_canal_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_14.Size = New System.Drawing.Size(20, 17)
        Me._num_canal_14.TabIndex = 78
        Me._num_canal_14.Text = "14"
        Me._num_canal_14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_13
        '
        Me._num_canal_13.AllowDrop = True
        Me._num_canal_13.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_13.Location = New System.Drawing.Point(47, 113)
        Me._num_canal_13.Name = "_num_canal_13"
        Me._num_canal_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_13.Size = New System.Drawing.Size(20, 17)
        Me._num_canal_13.TabIndex = 77
        Me._num_canal_13.Text = "13"
        Me._num_canal_13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_12
        '
        Me._num_canal_12.AllowDrop = True
        Me._num_canal_12.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_12.Location = New System.Drawing.Point(47, 89)
        Me._num_canal_12.Name = "_num_canal_12"
        Me._num_canal_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_12.Size = New System.Drawing.Size(20, 17)
        Me._num_canal_12.TabIndex = 76
        Me._num_canal_12.Text = "12"
        Me._num_canal_12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_11
        '
        Me._num_canal_11.AllowDrop = True
        Me._num_canal_11.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_11.Location = New System.Drawing.Point(47, 65)
        Me._num_canal_11.Name = "_num_canal_11"
        Me._num_canal_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_11.Size = New System.Drawing.Size(20, 17)
        Me._num_canal_11.TabIndex = 75
        Me._num_canal_11.Text = "11"
        Me._num_canal_11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_10
        '
        Me._num_canal_10.AllowDrop = True
        Me._num_canal_10.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_10.Location = New System.Drawing.Point(47, 41)
        Me._num_canal_10.Name = "_num_canal_10"
        Me._num_canal_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_10.Size = New System.Drawing.Size(20, 17)
        Me._num_canal_10.TabIndex = 74
        Me._num_canal_10.Text = "10"
        Me._num_canal_10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_9
        '
        Me._num_canal_9.AllowDrop = True
        Me._num_canal_9.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_9.Location = New System.Drawing.Point(47, 17)
        Me._num_canal_9.Name = "_num_canal_9"
        Me._num_canal_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_9.Size = New System.Drawing.Size(20, 17)
        Me._num_canal_9.TabIndex = 73
        Me._num_canal_9.Text = "9"
        Me._num_canal_9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_8
        '
        Me._num_canal_8.AllowDrop = True
        Me._num_canal_8.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_8.Location = New System.Drawing.Point(7, 185)
        Me._num_canal_8.Name = "_num_canal_8"
        Me._num_canal_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_8.Size = New System.Drawing.Size(10, 17)
        Me._num_canal_8.TabIndex = 72
        Me._num_canal_8.Text = "8"
        Me._num_canal_8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_7
        '
        Me._num_canal_7.AllowDrop = True
        Me._num_canal_7.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_7.Location = New System.Drawing.Point(7, 161)
        Me._num_canal_7.Name = "_num_canal_7"
        Me._num_canal_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_7.Size = New System.Drawing.Size(10, 17)
        Me._num_canal_7.TabIndex = 71
        Me._num_canal_7.Text = "7"
        Me._num_canal_7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_6
        '
        Me._num_canal_6.AllowDrop = True
        Me._num_canal_6.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_6.Location = New System.Drawing.Point(7, 137)
        Me._num_canal_6.Name = "_num_canal_6"
        Me._num_canal_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_6.Size = New System.Drawing.Size(10, 17)
        Me._num_canal_6.TabIndex = 70
        Me._num_canal_6.Text = "6"
        Me._num_canal_6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_5
        '
        Me._num_canal_5.AllowDrop = True
        Me._num_canal_5.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_5.Location = New System.Drawing.Point(7, 113)
        Me._num_canal_5.Name = "_num_canal_5"
        Me._num_canal_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_5.Size = New System.Drawing.Size(10, 17)
        Me._num_canal_5.TabIndex = 69
        Me._num_canal_5.Text = "5"
        Me._num_canal_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_4
        '
        Me._num_canal_4.AllowDrop = True
        Me._num_canal_4.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_4.Location = New System.Drawing.Point(7, 89)
        Me._num_canal_4.Name = "_num_canal_4"
        Me._num_canal_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_4.Size = New System.Drawing.Size(10, 17)
        Me._num_canal_4.TabIndex = 68
        Me._num_canal_4.Text = "4"
        Me._num_canal_4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_3
        '
        Me._num_canal_3.AllowDrop = True
        Me._num_canal_3.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_3.Location = New System.Drawing.Point(7, 65)
        Me._num_canal_3.Name = "_num_canal_3"
        Me._num_canal_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_3.Size = New System.Drawing.Size(10, 17)
        Me._num_canal_3.TabIndex = 67
        Me._num_canal_3.Text = "3"
        Me._num_canal_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_2
        '
        Me._num_canal_2.AllowDrop = True
        Me._num_canal_2.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_2.Location = New System.Drawing.Point(7, 41)
        Me._num_canal_2.Name = "_num_canal_2"
        Me._num_canal_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_2.Size = New System.Drawing.Size(10, 17)
        Me._num_canal_2.TabIndex = 66
        Me._num_canal_2.Text = "2"
        Me._num_canal_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_1
        '
        Me._num_canal_1.AllowDrop = True
        Me._num_canal_1.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_1.Location = New System.Drawing.Point(7, 17)
        Me._num_canal_1.Name = "_num_canal_1"
        Me._num_canal_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_1.Size = New System.Drawing.Size(10, 17)
        Me._num_canal_1.TabIndex = 65
        Me._num_canal_1.Text = "1"
        Me._num_canal_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_num_canal_0
        '
        Me._num_canal_0.AllowDrop = True
        Me._num_canal_0.BackColor = System.Drawing.SystemColors.Control
        Me._num_canal_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._num_canal_0.Location = New System.Drawing.Point(47, 161)
        Me._num_canal_0.Name = "_num_canal_0"
        Me._num_canal_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._num_canal_0.Size = New System.Drawing.Size(20, 17)
        Me._num_canal_0.TabIndex = 64
        Me._num_canal_0.Text = "15"
        Me._num_canal_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Fichier, Me.Programmation, Me.Apropos1})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(628, 24)
        Me.MainMenu1.TabIndex = 82
        '
        'Fichier
        '
        Me.Fichier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Ouvre_midi, Me.Sauve_midi, Me.traite_midi, Me.separe00, Me.quitter})
        Me.Fichier.Name = "Fichier"
        Me.Fichier.Size = New System.Drawing.Size(54, 20)
        Me.Fichier.Text = "Fichier"
        '
        'Ouvre_midi
        '
        Me.Ouvre_midi.Name = "Ouvre_midi"
        Me.Ouvre_midi.Size = New System.Drawing.Size(181, 22)
        Me.Ouvre_midi.Text = "Ouvrir fichier Midi..."
        '
        'Sauve_midi
        '
        Me.Sauve_midi.Name = "Sauve_midi"
        Me.Sauve_midi.Size = New System.Drawing.Size(181, 22)
        Me.Sauve_midi.Text = "Sauver fichier Midi..."
        '
        'traite_midi
        '
        Me.traite_midi.Name = "traite_midi"
        Me.traite_midi.Size = New System.Drawing.Size(181, 22)
        Me.traite_midi.Text = "Pré-traitements..."
        '
        'separe00
        '
        Me.separe00.AllowDrop = True
        Me.separe00.Name = "separe00"
        Me.separe00.Size = New System.Drawing.Size(178, 6)
        '
        'quitter
        '
        Me.quitter.Name = "quitter"
        Me.quitter.Size = New System.Drawing.Size(181, 22)
        Me.quitter.Text = "Quitter"
        '
        'Programmation
        '
        Me.Programmation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Atmega328, Me.separe0, Me.fenetre_params, Me.separe_soft, Me.Prog_demo, Me.separe2, Me.option32N, Me.ToolStripSeparator1, Me.gen_fich_emul})
        Me.Programmation.Name = "Programmation"
        Me.Programmation.Size = New System.Drawing.Size(50, 20)
        Me.Programmation.Text = "Outils"
        '
        'Atmega328
        '
        Me.Atmega328.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Prog_Uno, Me.Prog_Duemilanove, Me.Prog_Nano, Me.Prog_Nano_N, Me.Prog_emul})
        Me.Atmega328.Name = "Atmega328"
        Me.Atmega328.Size = New System.Drawing.Size(230, 22)
        Me.Atmega328.Text = "Programmation Atmega"
        '
        'Prog_Uno
        '
        Me.Prog_Uno.Name = "Prog_Uno"
        Me.Prog_Uno.Size = New System.Drawing.Size(265, 22)
        Me.Prog_Uno.Text = "Uno - Uno rev3"
        '
        'Prog_Duemilanove
        '
        Me.Prog_Duemilanove.Name = "Prog_Duemilanove"
        Me.Prog_Duemilanove.Size = New System.Drawing.Size(265, 22)
        Me.Prog_Duemilanove.Text = "Duemilanove"
        '
        'Prog_Nano
        '
        Me.Prog_Nano.Name = "Prog_Nano"
        Me.Prog_Nano.Size = New System.Drawing.Size(265, 22)
        Me.Prog_Nano.Text = "Nano (ancien bootloader)"
        '
        'Prog_Nano_N
        '
        Me.Prog_Nano_N.Name = "Prog_Nano_N"
        Me.Prog_Nano_N.Size = New System.Drawing.Size(265, 22)
        Me.Prog_Nano_N.Text = "Nano (nouveau bootloader 01-2018)"
        '
        'Prog_emul
        '
        Me.Prog_emul.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Prog_ISP, Me.Prog_emulateur})
        Me.Prog_emul.Name = "Prog_emul"
        Me.Prog_emul.Size = New System.Drawing.Size(265, 22)
        Me.Prog_emul.Text = "Emulateur"
        '
        'Prog_ISP
        '
        Me.Prog_ISP.Name = "Prog_ISP"
        Me.Prog_ISP.Size = New System.Drawing.Size(252, 22)
        Me.Prog_ISP.Text = "Programmateur ISP (115200)"
        '
        'Prog_emulateur
        '
        Me.Prog_emulateur.Name = "Prog_emulateur"
        Me.Prog_emulateur.Size = New System.Drawing.Size(252, 22)
        Me.Prog_emulateur.Text = "Programmation emulateur via ISP"
        '
        'separe0
        '
        Me.separe0.AllowDrop = True
        Me.separe0.Name = "separe0"
        Me.separe0.Size = New System.Drawing.Size(227, 6)
        '
        'fenetre_params
        '
        Me.fenetre_params.Name = "fenetre_params"
        Me.fenetre_params.Size = New System.Drawing.Size(230, 22)
        Me.fenetre_params.Text = "Paramètres du lecteur"
        '
        'separe_soft
        '
        Me.separe_soft.AllowDrop = True
        Me.separe_soft.Name = "separe_soft"
        Me.separe_soft.Size = New System.Drawing.Size(227, 6)
        '
        'Prog_demo
        '
        Me.Prog_demo.Name = "Prog_demo"
        Me.Prog_demo.Size = New System.Drawing.Size(230, 22)
        Me.Prog_demo.Text = "Démo intégrée (29 notes)"
        '
        'separe2
        '
        Me.separe2.AllowDrop = True
        Me.separe2.Name = "separe2"
        Me.separe2.Size = New System.Drawing.Size(227, 6)
        '
        'option32N
        '
        Me.option32N.Name = "option32N"
        Me.option32N.Size = New System.Drawing.Size(230, 22)
        Me.option32N.Text = "Notes optionnelles..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(227, 6)
        '
        'gen_fich_emul
        '
        Me.gen_fich_emul.Name = "gen_fich_emul"
        Me.gen_fich_emul.Size = New System.Drawing.Size(230, 22)
        Me.gen_fich_emul.Text = "Génération fichiers émulateur"
        '
        'Apropos1
        '
        Me.Apropos1.Name = "Apropos1"
        Me.Apropos1.Size = New System.Drawing.Size(76, 20)
        Me.Apropos1.Text = "A propos..."
        '
        'Liste_tran
        '
        Me.Liste_tran.AllowDrop = True
        Me.Liste_tran.BackColor = System.Drawing.SystemColors.Window
        Me.Liste_tran.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Liste_tran.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Liste_tran.Location = New System.Drawing.Point(295, 411)
        Me.Liste_tran.Name = "Liste_tran"
        Me.Liste_tran.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Liste_tran.Size = New System.Drawing.Size(87, 30)
        Me.Liste_tran.TabIndex = 46
        Me.Liste_tran.Visible = False
        '
        'aligne_note
        '
        Me.aligne_note.AcceptsReturn = True
        Me.aligne_note.AllowDrop = True
        Me.aligne_note.BackColor = System.Drawing.SystemColors.Window
        Me.aligne_note.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.aligne_note.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aligne_note.Location = New System.Drawing.Point(328, 289)
        Me.aligne_note.MaxLength = 0
        Me.aligne_note.Name = "aligne_note"
        Me.aligne_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aligne_note.Size = New System.Drawing.Size(33, 21)
        Me.aligne_note.TabIndex = 45
        Me.aligne_note.Text = "0"
        Me.aligne_note.Visible = False
        '
        'separe_note
        '
        Me.separe_note.AcceptsReturn = True
        Me.separe_note.AllowDrop = True
        Me.separe_note.BackColor = System.Drawing.SystemColors.Window
        Me.separe_note.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.separe_note.ForeColor = System.Drawing.SystemColors.WindowText
        Me.separe_note.Location = New System.Drawing.Point(381, 344)
        Me.separe_note.MaxLength = 0
        Me.separe_note.Name = "separe_note"
        Me.separe_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.separe_note.Size = New System.Drawing.Size(33, 21)
        Me.separe_note.TabIndex = 44
        Me.separe_note.Text = "0"
        Me.separe_note.Visible = False
        '
        'Check_boucle
        '
        Me.Check_boucle.AllowDrop = True
        Me.Check_boucle.BackColor = System.Drawing.SystemColors.Control
        Me.Check_boucle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_boucle.Location = New System.Drawing.Point(397, 289)
        Me.Check_boucle.Name = "Check_boucle"
        Me.Check_boucle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_boucle.Size = New System.Drawing.Size(17, 17)
        Me.Check_boucle.TabIndex = 42
        Me.Check_boucle.Text = "Check1"
        Me.Check_boucle.UseVisualStyleBackColor = False
        Me.Check_boucle.Visible = False
        '
        'Check_marque
        '
        Me.Check_marque.AllowDrop = True
        Me.Check_marque.BackColor = System.Drawing.SystemColors.Control
        Me.Check_marque.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_marque.Location = New System.Drawing.Point(377, 289)
        Me.Check_marque.Name = "Check_marque"
        Me.Check_marque.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_marque.Size = New System.Drawing.Size(17, 17)
        Me.Check_marque.TabIndex = 41
        Me.Check_marque.Text = "Check1"
        Me.Check_marque.UseVisualStyleBackColor = False
        Me.Check_marque.Visible = False
        '
        'valdiv
        '
        Me.valdiv.AcceptsReturn = True
        Me.valdiv.AllowDrop = True
        Me.valdiv.BackColor = System.Drawing.SystemColors.Window
        Me.valdiv.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.valdiv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.valdiv.Location = New System.Drawing.Point(379, 316)
        Me.valdiv.MaxLength = 0
        Me.valdiv.Name = "valdiv"
        Me.valdiv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.valdiv.Size = New System.Drawing.Size(33, 21)
        Me.valdiv.TabIndex = 40
        Me.valdiv.Text = "Text2"
        Me.valdiv.Visible = False
        '
        'morceauAB
        '
        Me.morceauAB.AcceptsReturn = True
        Me.morceauAB.AllowDrop = True
        Me.morceauAB.BackColor = System.Drawing.SystemColors.Window
        Me.morceauAB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.morceauAB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.morceauAB.Location = New System.Drawing.Point(71, 375)
        Me.morceauAB.MaxLength = 0
        Me.morceauAB.Name = "morceauAB"
        Me.morceauAB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.morceauAB.Size = New System.Drawing.Size(33, 21)
        Me.morceauAB.TabIndex = 35
        Me.morceauAB.Visible = False
        '
        'msg_variable
        '
        Me.msg_variable.AcceptsReturn = True
        Me.msg_variable.AllowDrop = True
        Me.msg_variable.BackColor = System.Drawing.SystemColors.Window
        Me.msg_variable.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.msg_variable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.msg_variable.Location = New System.Drawing.Point(381, 370)
        Me.msg_variable.MaxLength = 0
        Me.msg_variable.Name = "msg_variable"
        Me.msg_variable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.msg_variable.Size = New System.Drawing.Size(81, 21)
        Me.msg_variable.TabIndex = 34
        Me.msg_variable.Text = "Text2"
        Me.msg_variable.Visible = False
        '
        'note32
        '
        Me.note32.AcceptsReturn = True
        Me.note32.AllowDrop = True
        Me.note32.BackColor = System.Drawing.SystemColors.Window
        Me.note32.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.note32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.note32.Location = New System.Drawing.Point(329, 370)
        Me.note32.MaxLength = 0
        Me.note32.Name = "note32"
        Me.note32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.note32.Size = New System.Drawing.Size(33, 21)
        Me.note32.TabIndex = 33
        Me.note32.Text = "0"
        Me.note32.Visible = False
        '
        'note31
        '
        Me.note31.AcceptsReturn = True
        Me.note31.AllowDrop = True
        Me.note31.BackColor = System.Drawing.SystemColors.Window
        Me.note31.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.note31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.note31.Location = New System.Drawing.Point(329, 343)
        Me.note31.MaxLength = 0
        Me.note31.Name = "note31"
        Me.note31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.note31.Size = New System.Drawing.Size(33, 21)
        Me.note31.TabIndex = 32
        Me.note31.Text = "0"
        Me.note31.Visible = False
        '
        'note30
        '
        Me.note30.AcceptsReturn = True
        Me.note30.AllowDrop = True
        Me.note30.BackColor = System.Drawing.SystemColors.Window
        Me.note30.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.note30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.note30.Location = New System.Drawing.Point(329, 316)
        Me.note30.MaxLength = 0
        Me.note30.Name = "note30"
        Me.note30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.note30.Size = New System.Drawing.Size(33, 21)
        Me.note30.TabIndex = 31
        Me.note30.Text = "0"
        Me.note30.Visible = False
        '
        'Frame1
        '
        Me.Frame1.AllowDrop = True
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Copier_carte)
        Me.Frame1.Controls.Add(Me.Tester_carte)
        Me.Frame1.Controls.Add(Me.Effacer_carte)
        Me.Frame1.Controls.Add(Me.Infos_carte)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(10, 190)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(498, 65)
        Me.Frame1.TabIndex = 22
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Opérations sur la carte"
        '
        'Processeur
        '
        Me.Processeur.AcceptsReturn = True
        Me.Processeur.AllowDrop = True
        Me.Processeur.BackColor = System.Drawing.SystemColors.Window
        Me.Processeur.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Processeur.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Processeur.Location = New System.Drawing.Point(16, 375)
        Me.Processeur.MaxLength = 0
        Me.Processeur.Name = "Processeur"
        Me.Processeur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Processeur.Size = New System.Drawing.Size(49, 21)
        Me.Processeur.TabIndex = 21
        Me.Processeur.Text = "pm328p"
        Me.Processeur.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Frame4
        '
        Me.Frame4.AllowDrop = True
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Delai_init_demo)
        Me.Frame4.Controls.Add(Me.Delai_init)
        Me.Frame4.Controls.Add(Me.Pas_ech)
        Me.Frame4.Controls.Add(Me.vitesse)
        Me.Frame4.Controls.Add(Me.Label3)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.Controls.Add(Me.Label36)
        Me.Frame4.Controls.Add(Me.Label34)
        Me.Frame4.Controls.Add(Me.Label6)
        Me.Frame4.Controls.Add(Me.Label11)
        Me.Frame4.Controls.Add(Me.Label5)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(124, 280)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(193, 129)
        Me.Frame4.TabIndex = 4
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Paramètres"
        Me.Frame4.Visible = False
        '
        'Delai_init_demo
        '
        Me.Delai_init_demo.AcceptsReturn = True
        Me.Delai_init_demo.AllowDrop = True
        Me.Delai_init_demo.BackColor = System.Drawing.SystemColors.Window
        Me.Delai_init_demo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Delai_init_demo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Delai_init_demo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Delai_init_demo.Location = New System.Drawing.Point(112, 96)
        Me.Delai_init_demo.MaxLength = 0
        Me.Delai_init_demo.Name = "Delai_init_demo"
        Me.Delai_init_demo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Delai_init_demo.Size = New System.Drawing.Size(33, 20)
        Me.Delai_init_demo.TabIndex = 29
        Me.Delai_init_demo.Text = "10"
        '
        'Delai_init
        '
        Me.Delai_init.AcceptsReturn = True
        Me.Delai_init.AllowDrop = True
        Me.Delai_init.BackColor = System.Drawing.SystemColors.Window
        Me.Delai_init.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Delai_init.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Delai_init.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Delai_init.Location = New System.Drawing.Point(112, 72)
        Me.Delai_init.MaxLength = 0
        Me.Delai_init.Name = "Delai_init"
        Me.Delai_init.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Delai_init.Size = New System.Drawing.Size(33, 20)
        Me.Delai_init.TabIndex = 19
        Me.Delai_init.Text = "100"
        '
        'Pas_ech
        '
        Me.Pas_ech.AcceptsReturn = True
        Me.Pas_ech.AllowDrop = True
        Me.Pas_ech.BackColor = System.Drawing.SystemColors.Window
        Me.Pas_ech.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Pas_ech.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pas_ech.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Pas_ech.Location = New System.Drawing.Point(113, 48)
        Me.Pas_ech.MaxLength = 0
        Me.Pas_ech.Name = "Pas_ech"
        Me.Pas_ech.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pas_ech.Size = New System.Drawing.Size(33, 20)
        Me.Pas_ech.TabIndex = 6
        Me.Pas_ech.Text = "0.25"
        '
        'vitesse
        '
        Me.vitesse.AcceptsReturn = True
        Me.vitesse.AllowDrop = True
        Me.vitesse.BackColor = System.Drawing.SystemColors.Window
        Me.vitesse.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.vitesse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vitesse.ForeColor = System.Drawing.SystemColors.WindowText
        Me.vitesse.Location = New System.Drawing.Point(112, 24)
        Me.vitesse.MaxLength = 0
        Me.vitesse.Name = "vitesse"
        Me.vitesse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.vitesse.Size = New System.Drawing.Size(33, 20)
        Me.vitesse.TabIndex = 5
        Me.vitesse.Text = "60"
        '
        'Label3
        '
        Me.Label3.AllowDrop = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(152, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(33, 17)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "mm"
        '
        'Label1
        '
        Me.Label1.AllowDrop = True
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Délai initial"
        '
        'Label36
        '
        Me.Label36.AllowDrop = True
        Me.Label36.BackColor = System.Drawing.SystemColors.Control
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(152, 48)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(33, 17)
        Me.Label36.TabIndex = 12
        Me.Label36.Text = "mm"
        '
        'Label34
        '
        Me.Label34.AllowDrop = True
        Me.Label34.BackColor = System.Drawing.SystemColors.Control
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(152, 24)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(33, 17)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "mm/s"
        '
        'Label6
        '
        Me.Label6.AllowDrop = True
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(16, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(76, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Pas impulsions"
        '
        'Label5
        '
        Me.Label5.AllowDrop = True
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(16, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Vitesse-carton"
        '
        'Frame3
        '
        Me.Frame3.AllowDrop = True
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.voyant_cx)
        Me.Frame3.Controls.Add(Me.service_message)
        Me.Frame3.Controls.Add(Me.pseudoMidi)
        Me.Frame3.Controls.Add(Me.mode42)
        Me.Frame3.Controls.Add(Me.Titre)
        Me.Frame3.Controls.Add(Me.Option32)
        Me.Frame3.Controls.Add(Me.choixb)
        Me.Frame3.Controls.Add(Me.choixa)
        Me.Frame3.Controls.Add(Me.port)
        Me.Frame3.Controls.Add(Me.Text1)
        Me.Frame3.Controls.Add(Me.gauge1)
        Me.Frame3.Controls.Add(Me.programmer)
        Me.Frame3.Controls.Add(Me.Label9)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(10, 24)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(498, 161)
        Me.Frame3.TabIndex = 0
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Programmateur"
        '
        'voyant_cx
        '
        Me.voyant_cx.BackColor = System.Drawing.Color.Red
        Me.voyant_cx.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.voyant_cx.Enabled = False
        Me.voyant_cx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.voyant_cx.Location = New System.Drawing.Point(476, 99)
        Me.voyant_cx.Name = "voyant_cx"
        Me.voyant_cx.Size = New System.Drawing.Size(12, 12)
        Me.voyant_cx.TabIndex = 83
        Me.voyant_cx.UseVisualStyleBackColor = False
        '
        'service_message
        '
        Me.service_message.AcceptsReturn = True
        Me.service_message.AllowDrop = True
        Me.service_message.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.service_message.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.service_message.Location = New System.Drawing.Point(8, 90)
        Me.service_message.MaxLength = 0
        Me.service_message.Multiline = True
        Me.service_message.Name = "service_message"
        Me.service_message.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.service_message.Size = New System.Drawing.Size(369, 26)
        Me.service_message.TabIndex = 10
        Me.service_message.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gauge1
        '
        Me.gauge1.AllowDrop = True
        Me.gauge1.Enabled = False
        Me.gauge1.Location = New System.Drawing.Point(8, 60)
        Me.gauge1.Name = "gauge1"
        Me.gauge1.Size = New System.Drawing.Size(315, 21)
        Me.gauge1.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AllowDrop = True
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(392, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(28, 13)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "Titre"
        '
        'Label7
        '
        Me.Label7.AllowDrop = True
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(368, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(13, 15)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "s"
        '
        'Label2
        '
        Me.Label2.AllowDrop = True
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(388, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Port COM"
        '
        'Label40
        '
        Me.Label40.AllowDrop = True
        Me.Label40.BackColor = System.Drawing.SystemColors.Control
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(264, 48)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(33, 17)
        Me.Label40.TabIndex = 13
        Me.Label40.Text = "Mini"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Multiselect = True
        '
        'Liste_prgc
        '
        Me.Liste_prgc.AllowDrop = True
        Me.Liste_prgc.BackColor = System.Drawing.SystemColors.Window
        Me.Liste_prgc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Liste_prgc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Liste_prgc.Location = New System.Drawing.Point(393, 411)
        Me.Liste_prgc.Name = "Liste_prgc"
        Me.Liste_prgc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Liste_prgc.Size = New System.Drawing.Size(87, 30)
        Me.Liste_prgc.Sorted = True
        Me.Liste_prgc.TabIndex = 83
        Me.Liste_prgc.Visible = False
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 57600
        '
        'SComm1
        '
        Me.SComm1.Enabled = True
        Me.SComm1.Location = New System.Drawing.Point(18, 324)
        Me.SComm1.Name = "SComm1"
        Me.SComm1.OcxState = CType(resources.GetObject("SComm1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SComm1.Size = New System.Drawing.Size(36, 37)
        Me.SComm1.TabIndex = 84
        '
        'SysInfo
        '
        Me.SysInfo.AllowDrop = True
        Me.SysInfo.Enabled = True
        Me.SysInfo.Location = New System.Drawing.Point(16, 280)
        Me.SysInfo.Name = "SysInfo"
        Me.SysInfo.OcxState = CType(resources.GetObject("SysInfo.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SysInfo.Size = New System.Drawing.Size(38, 38)
        Me.SysInfo.TabIndex = 0
        '
        'Liste_fichiers
        '
        Me.Liste_fichiers.AllowDrop = True
        Me.Liste_fichiers.BackColor = System.Drawing.SystemColors.Window
        Me.Liste_fichiers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Liste_fichiers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Liste_fichiers.Location = New System.Drawing.Point(486, 411)
        Me.Liste_fichiers.Name = "Liste_fichiers"
        Me.Liste_fichiers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Liste_fichiers.Size = New System.Drawing.Size(87, 30)
        Me.Liste_fichiers.Sorted = True
        Me.Liste_fichiers.TabIndex = 85
        Me.Liste_fichiers.Visible = False
        '
        'RepSurSD
        '
        Me.RepSurSD.AllowDrop = True
        Me.RepSurSD.BackColor = System.Drawing.SystemColors.Control
        Me.RepSurSD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RepSurSD.Location = New System.Drawing.Point(445, 289)
        Me.RepSurSD.Name = "RepSurSD"
        Me.RepSurSD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RepSurSD.Size = New System.Drawing.Size(17, 17)
        Me.RepSurSD.TabIndex = 86
        Me.RepSurSD.Text = "Check1"
        Me.RepSurSD.UseVisualStyleBackColor = False
        Me.RepSurSD.Visible = False
        '
        'Form1
        '
        Me.AcceptButton = Me.programmer
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(628, 262)
        Me.Controls.Add(Me.RepSurSD)
        Me.Controls.Add(Me.Liste_fichiers)
        Me.Controls.Add(Me.SComm1)
        Me.Controls.Add(Me.Liste_prgc)
        Me.Controls.Add(Me.SysInfo)
        Me.Controls.Add(Me.Liste1_Percus)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Liste_tran)
        Me.Controls.Add(Me.aligne_note)
        Me.Controls.Add(Me.separe_note)
        Me.Controls.Add(Me.Liste2)
        Me.Controls.Add(Me.Liste1)
        Me.Controls.Add(Me.Check_boucle)
        Me.Controls.Add(Me.Check_marque)
        Me.Controls.Add(Me.valdiv)
        Me.Controls.Add(Me.morceauAB)
        Me.Controls.Add(Me.msg_variable)
        Me.Controls.Add(Me.note32)
        Me.Controls.Add(Me.note31)
        Me.Controls.Add(Me.note30)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Processeur)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.MainMenu1)
        Me.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(308, 251)
        Me.Name = "Form1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Programmation de cartes à puces pour orgue de barbarie (v 8.0.46)"
        Me.Frame2.ResumeLayout(False)
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me.SComm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SysInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
