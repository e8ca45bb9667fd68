''' <summary>
''' Keeps one shared instance behind DefInstance, built by CreateInstance on first use and again
''' once the previous one is disposed; the setter replaces it directly.
''' </summary>
Friend Class Form6
	Inherits System.Windows.Forms.Form
	Private Shared m_vb6FormDefInstance As Form6
	Private Shared m_InitializingDefInstance As Boolean

    Public Shared Property DefInstance() As Form6
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = CreateInstance()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Form6)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Only constructs the form; nothing fills it before it is returned.
    ''' </summary>
    Public Shared Function CreateInstance() As Form6
        Dim theInstance As New Form6()
        Return theInstance
    End Function
End Class
