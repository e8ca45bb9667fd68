' Declares the fields of a Windows Forms window: file open and save dialogs, a serial port next to
' an ActiveX control, menu items and buttons, then plain flags, counters, numbers and names. All
' of them except the two shared fields and the constant are instance fields, so every member of
' the form reads and writes the same per-window state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so this single Form1 reference and the Boolean flag below exist once for the whole
    ''' program rather than once per window.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Form1
    Private Shared m_InitializingDefInstance As Boolean
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declared without WithEvents, so this tooltip's events cannot be bound through Handles
    ''' clauses.
    ''' </summary>
    Public ToolTipMain As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods attach to these objects' events through Handles clauses; assigning a
    ''' new object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Apropos1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents voyant_cx As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents SComm1 As AxSCommLib.AxSComm
    Friend WithEvents raz_canaux As System.Windows.Forms.Button
    Friend WithEvents gen_fich_emul As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Prog_emul As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Prog_ISP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Prog_emulateur As System.Windows.Forms.ToolStripMenuItem
    Private a As Integer
    Private PasY_fichier As Double
    Private ack As Boolean
    Private ack1 As Boolean
    Private ack2 As Boolean
    Private ack3 As Boolean
    Private ack4 As Boolean
    Private ack5 As Boolean
    Private ret_num As Boolean
    Private toggle As Boolean
    Private nb_lignes As Integer
    Private ret_data As Char
    Private ack_read As Boolean
    Private lect_carte As Boolean
    Private morceau_demo As Boolean
    Private taille_fich As Integer
    Private retour_copie As Boolean
    Private copie_42 As Boolean
    Private increment_sec As Integer
    Private car As Char
    Private nb_oct_midi As Integer
    Private ad_fich_midi As Integer
    Private ad_longueur_track As Integer
    Private mod_num_midi As Boolean
    Private nb_notes_redef As Integer
    Private memo_check32 As Boolean
    Private memo_check42 As Boolean
    Private nb_mots_emis As Integer
    ''' <summary>
    ''' Const is fixed at 70 when compiled and is not stored per form, so changing it needs a
    ''' rebuild.
    ''' </summary>
    Const taille_bufferEm As Integer = 70
    Private val_recherche As Boolean
    Private cumul_duree_relais As Double
    Private session_log As Boolean
    Private skip_dialogue As Boolean
    Private memo_service_message As String
    Private talon As Double
    Private rang_fichier As Integer
    Private nombre_fichier As Integer
    Private numero_fichier_emul As Integer
    Private nom_midi_complet As String
    Private nom_repertoire As String
    Private isInitializingComponent As Boolean
End Class
