<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form2
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            End If
        End If
        isInitializingComponent = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        isInitializingComponent = False
    End Sub
    Private components As System.ComponentModel.IContainer
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Valider As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.Valider = New System.Windows.Forms.Button
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Size = New System.Drawing.Size(60, 17)
        Me.Label1.Text = "Note 30"
        Me.Label5.Location = New System.Drawing.Point(8, 46)
        Me.Label5.Size = New System.Drawing.Size(60, 17)
        Me.Label5.Text = "Note 31"
        Me.Label6.Location = New System.Drawing.Point(8, 70)
        Me.Label6.Size = New System.Drawing.Size(60, 17)
        Me.Label6.Text = "Note 32"
        Me.Text1.Location = New System.Drawing.Point(72, 20)
        Me.Text1.Size = New System.Drawing.Size(33, 20)
        Me.Text1.Text = "0"
        Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text2.Location = New System.Drawing.Point(72, 44)
        Me.Text2.Size = New System.Drawing.Size(33, 20)
        Me.Text2.Text = "0"
        Me.Text2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text3.Location = New System.Drawing.Point(72, 68)
        Me.Text3.Size = New System.Drawing.Size(33, 20)
        Me.Text3.Text = "0"
        Me.Text3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.Text2)
        Me.Frame1.Controls.Add(Me.Text3)
        Me.Frame1.Location = New System.Drawing.Point(8, 4)
        Me.Frame1.Size = New System.Drawing.Size(250, 96)
        Me.Frame1.Text = "Numéros midi des notes ajoutées au 29"
        Me.Check1.Location = New System.Drawing.Point(16, 106)
        Me.Check1.Size = New System.Drawing.Size(110, 20)
        Me.Check1.Text = "Marques"
        Me.Check2.Location = New System.Drawing.Point(136, 106)
        Me.Check2.Size = New System.Drawing.Size(110, 20)
        Me.Check2.Text = "Bouclage"
        Me.Valider.Location = New System.Drawing.Point(266, 10)
        Me.Valider.Size = New System.Drawing.Size(49, 41)
        Me.Valider.Text = "OK"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(323, 134)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Valider)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Notes supplémentaires en 32 notes"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)
    End Sub
#End Region
End Class
