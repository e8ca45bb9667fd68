''' <summary>
''' Edits three optional note numbers and two options held by Form1, copying them in when an
''' instance is built and back after each user change. DefInstance hands out one shared instance and
''' rebuilds it through CreateInstance when there is none or the last one was disposed.
''' CreateInstance calls Form_Load itself, so only instances made there start filled.
''' isInitializingComponent is raised around that filling. Valider then updates the note table for
''' the current mode, has Form1 save its parameters, and closes.
''' </summary>
Friend Class Form2
	Inherits System.Windows.Forms.Form
	Private Shared m_vb6FormDefInstance As Form2
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Each assignment in Form_Load fires a change handler. Without this flag, setting Text1 would
	''' copy Text2 and Text3, not yet loaded, over note31 and note32 before they are read.
	''' </summary>
	Private isInitializingComponent As Boolean

    Public Shared Property DefInstance() As Form2
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = CreateInstance()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Form2)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Shared Function CreateInstance() As Form2
        Dim theInstance As New Form2()
        theInstance.Form_Load()
        Return theInstance
    End Function

    ''' <summary>
    ''' The optional notes and the two options live in Form1's hidden controls, so a new instance,
    ''' after this one was closed, shows them again.
    ''' </summary>
    Private Sub Form_Load()
        isInitializingComponent = True
        Text1.Text = Form1.DefInstance.note30.Text
        Text2.Text = Form1.DefInstance.note31.Text
        Text3.Text = Form1.DefInstance.note32.Text
        Check1.CheckState = Form1.DefInstance.Check_marque.CheckState
        Check2.CheckState = Form1.DefInstance.Check_boucle.CheckState
        isInitializingComponent = False
    End Sub

    Private Sub Notes_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged, Text2.TextChanged, Text3.TextChanged
        If isInitializingComponent Then
            Exit Sub
        End If
        Form1.DefInstance.note30.Text = Text1.Text
        Form1.DefInstance.note31.Text = Text2.Text
        Form1.DefInstance.note32.Text = Text3.Text
    End Sub

    Private Sub Options_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged, Check2.CheckStateChanged
        If isInitializingComponent Then
            Exit Sub
        End If
        Form1.DefInstance.Check_marque.CheckState = Check1.CheckState
        Form1.DefInstance.Check_boucle.CheckState = Check2.CheckState
    End Sub

    ''' <summary>
    ''' The note table is rebuilt as each mode reads the optional notes: slots 29 to 31 in 29/32
    ''' notes, slots 13 to 15 in 42 notes and percussion, where 0 is stored as 255.
    ''' </summary>
    Private Sub valider_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Valider.Click
        ' Val reads the leading number of the text, so "62" stores 62, while an empty box or text
        ' starting with a letter gives 0 and so 255.
        If Form1.DefInstance.mode42.CheckState = CheckState.Checked Then
            numeros_midi_orgue(13) = If(Val(Text1.Text) = 0, 255, CInt(Val(Text1.Text)))
            numeros_midi_orgue(14) = If(Val(Text2.Text) = 0, 255, CInt(Val(Text2.Text)))
            numeros_midi_orgue(15) = If(Val(Text3.Text) = 0, 255, CInt(Val(Text3.Text)))
        Else
            Form1.DefInstance.Def_notes_base()
        End If
        Form1.DefInstance.Sauve_params_reg()
        Me.Close()
    End Sub
End Class
