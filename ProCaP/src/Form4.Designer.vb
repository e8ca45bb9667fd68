<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form4
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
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
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ReLoadForm(False)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTipMain As System.Windows.Forms.ToolTip
    Public WithEvents LabelA42 As System.Windows.Forms.Label
    Public WithEvents Reste As System.Windows.Forms.Label
    Public WithEvents titredeB As System.Windows.Forms.Label
    Public WithEvents titredeA As System.Windows.Forms.Label
    Public WithEvents Taille_carte As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form4))
		Me.ToolTipMain = New System.Windows.Forms.ToolTip(components)
		Me.LabelA42 = New System.Windows.Forms.Label
		Me.Reste = New System.Windows.Forms.Label
		Me.titredeB = New System.Windows.Forms.Label
		Me.titredeA = New System.Windows.Forms.Label
		Me.Taille_carte = New System.Windows.Forms.Label
		Me.LabelB42 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.LabelA42.AllowDrop = True
		Me.LabelA42.BackColor = System.Drawing.SystemColors.Control
		Me.LabelA42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LabelA42.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelA42.Location = New System.Drawing.Point(8, 30)
		Me.LabelA42.Name = "LabelA42"
		Me.LabelA42.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelA42.Size = New System.Drawing.Size(226, 20)
		Me.LabelA42.TabIndex = 17
		Me.LabelA42.Text = "A(42) :"
		Me.LabelA42.Visible = False
		Me.Reste.AllowDrop = True
		Me.Reste.BackColor = System.Drawing.SystemColors.Control
		Me.Reste.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Reste.Location = New System.Drawing.Point(8, 82)
		Me.Reste.Name = "Reste"
		Me.Reste.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Reste.Size = New System.Drawing.Size(226, 20)
		Me.Reste.TabIndex = 16
		Me.Reste.Text = "La carte est complète"
		Me.Reste.Visible = False
		Me.titredeB.AllowDrop = True
		Me.titredeB.BackColor = System.Drawing.SystemColors.Control
		Me.titredeB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.titredeB.ForeColor = System.Drawing.SystemColors.ControlText
		Me.titredeB.Location = New System.Drawing.Point(144, 56)
		Me.titredeB.Name = "titredeB"
		Me.titredeB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.titredeB.Size = New System.Drawing.Size(90, 17)
		Me.titredeB.TabIndex = 15
		Me.titredeA.AllowDrop = True
		Me.titredeA.BackColor = System.Drawing.SystemColors.Control
		Me.titredeA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.titredeA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.titredeA.Location = New System.Drawing.Point(144, 32)
		Me.titredeA.Name = "titredeA"
		Me.titredeA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.titredeA.Size = New System.Drawing.Size(90, 17)
		Me.titredeA.TabIndex = 14
		Me.Taille_carte.AllowDrop = True
		Me.Taille_carte.BackColor = System.Drawing.SystemColors.Control
		Me.Taille_carte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Taille_carte.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Taille_carte.Location = New System.Drawing.Point(8, 8)
		Me.Taille_carte.Name = "Taille_carte"
		Me.Taille_carte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Taille_carte.Size = New System.Drawing.Size(226, 20)
		Me.Taille_carte.TabIndex = 2
		Me.Taille_carte.Text = "Taille de la carte :"
		Me.LabelB42.AllowDrop = True
		Me.LabelB42.BackColor = System.Drawing.SystemColors.Control
		Me.LabelB42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LabelB42.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelB42.Location = New System.Drawing.Point(8, 56)
		Me.LabelB42.Name = "LabelB42"
		Me.LabelB42.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelB42.Size = New System.Drawing.Size(226, 20)
		Me.LabelB42.TabIndex = 18
		Me.LabelB42.Text = "B(42) :"
		Me.LabelB42.Visible = False
		Me.AllowDrop = True
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(245, 105)
		Me.Controls.Add(LabelB42)
		Me.Controls.Add(LabelA42)
		Me.Controls.Add(Reste)
		Me.Controls.Add(titredeB)
		Me.Controls.Add(titredeA)
		Me.Controls.Add(Taille_carte)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(-1, 25)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Form4"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Infos sur la carte"
		Me.ResumeLayout(False)
	End Sub
#End Region 
	Public WithEvents LabelB42 As System.Windows.Forms.Label
End Class
