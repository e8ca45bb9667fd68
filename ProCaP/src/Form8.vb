''' <summary>
''' A small dialog that edits two text values held by Form1's separe_note and aligne_note. Form_Load
''' copies them in, both when CreateInstance builds the dialog and when ReLoadForm runs. Each edit
''' is then written straight back to Form1, and Valider asks Form1 to save its parameters before
''' closing the dialog. Every piece of shared state is reached through Form1.DefInstance.
''' </summary>
Friend Class Form8
	Inherits System.Windows.Forms.Form
	Private Shared m_vb6FormDefInstance As Form8
	Private Shared m_InitializingDefInstance As Boolean
	Dim visualControls() As String = New String() {"components", "ToolTipMain", "Valider", "Text2", "Text1", "Label3", "Label2", "Label1"}
	''' <summary>
	''' While this is True, the TextChanged handlers do not copy the text back to Form1.
	''' </summary>
	Private isInitializingComponent As Boolean

    Public Shared Property DefInstance() As Form8
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = CreateInstance()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Form8)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Shared Function CreateInstance() As Form8
        Dim theInstance As New Form8()
        ' Form_Load is called directly here, so every instance returned from CreateInstance
        ' already shows Form1's current values.
        theInstance.Form_Load()
        Return theInstance
    End Function

    Sub ReLoadForm(ByVal addEvents As Boolean)
        Form_Load()
        If addEvents Then
            AddHandler Me.Closed, AddressOf Form_Closed
        End If
    End Sub

    Private Sub Form_Load()
        ' Setting these boxes fires the TextChanged handlers, which write the same text back to
        ' Form1 unchanged.
        Text1.Text = Form1.DefInstance.separe_note.Text
        Text2.Text = Form1.DefInstance.aligne_note.Text
    End Sub

    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        If isInitializingComponent Then
            Exit Sub
        End If
        ' Form1 sees each edit at once, even if the dialog is closed without Valider. Only the
        ' save waits for Valider.
        Form1.DefInstance.separe_note.Text = Text1.Text
    End Sub

    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        If isInitializingComponent Then
            Exit Sub
        End If
        Form1.DefInstance.aligne_note.Text = Text2.Text
    End Sub

    Private Sub valider_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Valider.Click
        ' The values are saved before the dialog closes, so Sauve_params_reg works with the last
        ' edits already copied into Form1.
        Form1.DefInstance.Sauve_params_reg()
        Me.Close()
    End Sub

    Private Sub Form_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
    End Sub

End Class
