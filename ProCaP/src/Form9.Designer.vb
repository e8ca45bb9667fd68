<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form9
#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTipMain As System.Windows.Forms.ToolTip
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Valider As System.Windows.Forms.Button
    Public WithEvents Combo4 As System.Windows.Forms.ComboBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Check6 As System.Windows.Forms.CheckBox
    Public WithEvents Check5 As System.Windows.Forms.CheckBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form9))
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Valider = New System.Windows.Forms.Button()
        Me.Combo4 = New System.Windows.Forms.ComboBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Check6 = New System.Windows.Forms.CheckBox()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Frame5.SuspendLayout
        Me.Frame4.SuspendLayout
        Me.Frame3.SuspendLayout
        Me.Frame2.SuspendLayout
        Me.Frame1.SuspendLayout
        CType(Me.Image1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'Check4
        '
        Me.Check4.AllowDrop = true
        Me.Check4.BackColor = System.Drawing.SystemColors.Control
        Me.Check4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check4.Location = New System.Drawing.Point(4, 19)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(80, 18)
        Me.Check4.TabIndex = 24
        Me.Check4.Text = "Man. mute"
        Me.Check4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipMain.SetToolTip(Me.Check4, "Coupure du midi ou des relais en synchro radio si manivelle immobile")
        Me.Check4.UseVisualStyleBackColor = false
        '
        'Valider
        '
        Me.Valider.AllowDrop = true
        Me.Valider.BackColor = System.Drawing.SystemColors.Control
        Me.Valider.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Valider.Location = New System.Drawing.Point(351, 112)
        Me.Valider.Name = "Valider"
        Me.Valider.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Valider.Size = New System.Drawing.Size(40, 40)
        Me.Valider.TabIndex = 6
        Me.Valider.Text = "OK"
        Me.Valider.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.Valider, "Envoi des paramètres vers la carte arduino")
        Me.Valider.UseVisualStyleBackColor = false
        '
        'Combo4
        '
        Me.Combo4.AllowDrop = true
        Me.Combo4.BackColor = System.Drawing.SystemColors.Window
        Me.Combo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo4.Items.AddRange(New Object() {"D9", "TX"})
        Me.Combo4.Location = New System.Drawing.Point(40, 15)
        Me.Combo4.Name = "Combo4"
        Me.Combo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo4.Size = New System.Drawing.Size(40, 21)
        Me.Combo4.TabIndex = 18
        Me.Combo4.Text = "D9"
        Me.ToolTipMain.SetToolTip(Me.Combo4, "TX pour cartes avec synchro radio. Sinon D9")
        '
        'Combo2
        '
        Me.Combo2.AllowDrop = true
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Items.AddRange(New Object() {"Défaut", "Liste perso", "Aucun"})
        Me.Combo2.Location = New System.Drawing.Point(152, 16)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(75, 21)
        Me.Combo2.TabIndex = 16
        Me.ToolTipMain.SetToolTip(Me.Combo2, "Prise en compte ou non de la table d'instruments GM personalisée")
        '
        'Combo1
        '
        Me.Combo1.AllowDrop = true
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Items.AddRange(New Object() {"Défaut", "Table 29-32", "Table 42-45"})
        Me.Combo1.Location = New System.Drawing.Point(115, 20)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(100, 21)
        Me.Combo1.TabIndex = 20
        Me.ToolTipMain.SetToolTip(Me.Combo1, "Prise en compte ou non des tables d'ordre des sorties")
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = true
        Me.Text1.AllowDrop = true
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(120, 68)
        Me.Text1.MaxLength = 2
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(20, 20)
        Me.Text1.TabIndex = 22
        Me.ToolTipMain.SetToolTip(Me.Text1, "Périodicité des fronts montants pris en compte sur la première broche uniquement"& _ 
        "")
        '
        'Check6
        '
        Me.Check6.AllowDrop = true
        Me.Check6.BackColor = System.Drawing.SystemColors.Control
        Me.Check6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check6.Location = New System.Drawing.Point(120, 39)
        Me.Check6.Name = "Check6"
        Me.Check6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check6.Size = New System.Drawing.Size(17, 17)
        Me.Check6.TabIndex = 12
        Me.Check6.Text = "Check5"
        Me.ToolTipMain.SetToolTip(Me.Check6, "Prise en compte de tous les fronts de la seconde broche")
        Me.Check6.UseVisualStyleBackColor = false
        '
        'Check5
        '
        Me.Check5.AllowDrop = true
        Me.Check5.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Check5.ForeColor = System.Drawing.SystemColors.ActiveBorder
        Me.Check5.Location = New System.Drawing.Point(120, 16)
        Me.Check5.Name = "Check5"
        Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check5.Size = New System.Drawing.Size(17, 17)
        Me.Check5.TabIndex = 11
        Me.Check5.Text = "Check5"
        Me.ToolTipMain.SetToolTip(Me.Check5, "Prise en compte de tous les fronts de la première broche")
        Me.Check5.UseVisualStyleBackColor = false
        '
        'Frame5
        '
        Me.Frame5.AllowDrop = true
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Check4)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(255, 107)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(90, 46)
        Me.Frame5.TabIndex = 23
        Me.Frame5.TabStop = false
        Me.Frame5.Text = "Synchro radio"
        '
        'Frame4
        '
        Me.Frame4.AllowDrop = true
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Combo4)
        Me.Frame4.Controls.Add(Me.Combo2)
        Me.Frame4.Controls.Add(Me.Label7)
        Me.Frame4.Controls.Add(Me.Label8)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(10, 107)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(235, 46)
        Me.Frame4.TabIndex = 3
        Me.Frame4.TabStop = false
        Me.Frame4.Text = "Midi"
        '
        'Label7
        '
        Me.Label7.AllowDrop = true
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(2, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(35, 17)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Sortie"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AllowDrop = true
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(80, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(70, 17)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Instruments"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame3
        '
        Me.Frame3.AllowDrop = true
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Check3)
        Me.Frame3.Controls.Add(Me.Check2)
        Me.Frame3.Controls.Add(Me.Check1)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(170, 62)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(221, 43)
        Me.Frame3.TabIndex = 2
        Me.Frame3.TabStop = false
        Me.Frame3.Text = "Commandes émises"
        '
        'Check3
        '
        Me.Check3.AllowDrop = true
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(125, 18)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(90, 17)
        Me.Check3.TabIndex = 19
        Me.Check3.Text = "Note-filler 42"
        Me.Check3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check3.UseVisualStyleBackColor = false
        '
        'Check2
        '
        Me.Check2.AllowDrop = true
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(65, 18)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(50, 17)
        Me.Check2.TabIndex = 5
        Me.Check2.Text = "Midi"
        Me.Check2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check2.UseVisualStyleBackColor = false
        '
        'Check1
        '
        Me.Check1.AllowDrop = true
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(4, 18)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(55, 17)
        Me.Check1.TabIndex = 4
        Me.Check1.Text = "Relais"
        Me.Check1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check1.UseVisualStyleBackColor = false
        '
        'Frame2
        '
        Me.Frame2.AllowDrop = true
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Combo1)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(170, 10)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(221, 49)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = false
        Me.Frame2.Text = "Commande des relais"
        '
        'Label2
        '
        Me.Label2.AllowDrop = true
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(100, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Ordre des sorties"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame1
        '
        Me.Frame1.AllowDrop = true
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.Check6)
        Me.Frame1.Controls.Add(Me.Check5)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Image1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(10, 10)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(149, 95)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = false
        Me.Frame1.Text = "Capteur de vitesse"
        '
        'Label9
        '
        Me.Label9.AllowDrop = true
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 53)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(25, 17)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "ou :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AllowDrop = true
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(94, 70)
        Me.Label6.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(25, 15)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "n ="
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AllowDrop = true
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(63, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(18, 14)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "1/n"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.AllowDrop = true
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(25, 17)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "S1"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AllowDrop = true
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(25, 17)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "S2"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AllowDrop = true
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(25, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "S1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Image1
        '
        Me.Image1.AllowDrop = true
        Me.Image1.ErrorImage = CType(resources.GetObject("Image1.ErrorImage"),System.Drawing.Image)
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"),System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(38, 15)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(53, 72)
        Me.Image1.TabIndex = 23
        Me.Image1.TabStop = false
        '
        'Form9
        '
        Me.AllowDrop = true
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(403, 161)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Valider)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Location = New System.Drawing.Point(3, 26)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "Form9"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Paramétrage carte arduino"
        Me.Frame5.ResumeLayout(false)
        Me.Frame4.ResumeLayout(false)
        Me.Frame3.ResumeLayout(false)
        Me.Frame2.ResumeLayout(false)
        Me.Frame1.ResumeLayout(false)
        Me.Frame1.PerformLayout
        CType(Me.Image1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
#End Region 
End Class
