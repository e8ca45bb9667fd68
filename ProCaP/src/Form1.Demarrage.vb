' Starts the application with the My.Forms default Form1 and keeps a second, VB6-style shared
' default instance that is built on demand and rebuilt once the cached form has been disposed.
' Creating that instance runs Form_Load right away, so the form is set up before any caller gets
' it. The rest declares the menu, list, text and group controls, plus sixteen check boxes and
' labels numbered for MIDI channels 0 to 15, all as WithEvents fields so handlers can attach
' through Handles clauses.
Partial Class Form1
    Inherits System.Windows.Forms.Form

    #Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for COM-backed features such as the
    ''' clipboard, drag and drop and common dialogs.
    ''' </summary>
    <System.STAThread()>
    Public Shared Sub Main()
        ' Application.Run blocks and pumps messages until this form closes. That form comes from
        ' My.Forms, not from the DefInstance cache.
        System.Windows.Forms.Application.Run(My.Forms.Form1)
    End Sub
    Public Shared Property DefInstance() As Form1
        Get
            ' A disposed form cannot be shown again, so a closed form counts the same as no form
            ' and causes a fresh one to be built.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag is true only while CreateInstance runs, and that span includes
                ' Form_Load.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = CreateInstance()
                m_InitializingDefInstance = False
            End If
            ' Assigning to the property name sets the getter's return value, the VB6 way of
            ' returning a result.
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(value As Form1)
            ' Assigning Nothing clears the cache, so the next Get builds and loads a new form.
            m_vb6FormDefInstance = value
        End Set
    End Property
    Public Shared Function CreateInstance() As Form1
        Dim theInstance As New Form1()
        ' Form_Load is called directly on the new object rather than through Load, so its setup is
        ' done before CreateInstance returns.
        theInstance.Form_Load()
        CreateInstance = theInstance
    End Function
    Public WithEvents Ouvre_midi As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Sauve_midi As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents traite_midi As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents separe00 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents quitter As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Fichier As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Prog_Uno As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Prog_Duemilanove As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Prog_Nano As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Prog_Nano_N As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Atmega328 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents separe0 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents fenetre_params As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents separe_soft As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Prog_demo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents separe2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents option32N As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Programmation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents Liste1_Percus As System.Windows.Forms.ListBox
    ''' <summary>
    ''' These sixteen check boxes, suffixed 15 down to 0, are the only Private controls here, so
    ''' they can only be reached inside Form1.
    ''' </summary>
    Private WithEvents _Midi_channel_15 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_14 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_13 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_12 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_11 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_10 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_9 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_8 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_7 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_6 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_5 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_4 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_3 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_2 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_1 As System.Windows.Forms.CheckBox
    Private WithEvents _Midi_channel_0 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These labels pair with the check boxes above by suffix. For example, _num_canal_9 goes with
    ''' _Midi_channel_9.
    ''' </summary>
    Private WithEvents _num_canal_15 As System.Windows.Forms.Label
    Private WithEvents _num_canal_14 As System.Windows.Forms.Label
    Private WithEvents _num_canal_13 As System.Windows.Forms.Label
    Private WithEvents _num_canal_12 As System.Windows.Forms.Label
    Private WithEvents _num_canal_11 As System.Windows.Forms.Label
    Private WithEvents _num_canal_10 As System.Windows.Forms.Label
    Private WithEvents _num_canal_9 As System.Windows.Forms.Label
    Private WithEvents _num_canal_8 As System.Windows.Forms.Label
    Private WithEvents _num_canal_7 As System.Windows.Forms.Label
    Private WithEvents _num_canal_6 As System.Windows.Forms.Label
    Private WithEvents _num_canal_5 As System.Windows.Forms.Label
    Private WithEvents _num_canal_4 As System.Windows.Forms.Label
    Private WithEvents _num_canal_3 As System.Windows.Forms.Label
    Private WithEvents _num_canal_2 As System.Windows.Forms.Label
    Private WithEvents _num_canal_1 As System.Windows.Forms.Label
    Private WithEvents _num_canal_0 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Liste_tran As System.Windows.Forms.ListBox
    Public WithEvents aligne_note As System.Windows.Forms.TextBox
    Public WithEvents separe_note As System.Windows.Forms.TextBox
    Public WithEvents Liste2 As System.Windows.Forms.ListBox
    Public WithEvents Liste1 As System.Windows.Forms.ListBox
#End Region
End Class
