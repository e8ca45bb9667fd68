''' <summary>
''' Keeps one shared, lazily created instance of this window, built again whenever the cached one is
''' missing or disposed. Its Closed handler is attached only when ReLoadForm is called with
''' addEvents set to True.
''' </summary>
Friend Class Form4
	Inherits System.Windows.Forms.Form
	Private Shared m_vb6FormDefInstance As Form4
	Private Shared m_InitializingDefInstance As Boolean
	Dim visualControls() As String = New String() {"components", "ToolTipMain", "Label342", "Label242", "Label12", "titredeB", "titredeA", "Label11", "Label10", "Label9", "Label8", "Label7", "mB", "mA", "carte", "Label6", "Label5", "Label4", "Label1", "Label3", "Label2"}

    Public Shared Property DefInstance() As Form4
        Get
            ' A form the user has closed is disposed, so this check builds a fresh one instead of
            ' returning an unusable object.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = CreateInstance()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Form4)
            ' Assigning Nothing here makes the next Get create a new form.
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Shared Function CreateInstance() As Form4
        Dim theInstance As New Form4()
        Return theInstance
    End Function

    Sub ReLoadForm(ByVal addEvents As Boolean)
        If addEvents Then
            AddHandler Me.Closed, AddressOf Form_Closed
        End If
    End Sub

    Private Sub Form_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
    End Sub
End Class
