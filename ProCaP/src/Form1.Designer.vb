Partial Class Form1
    Inherits System.Windows.Forms.Form

    Public WithEvents Check_boucle As CheckBox
    Public WithEvents Check_marque As CheckBox
    Public WithEvents valdiv As TextBox
    Public WithEvents morceauAB As TextBox
    Public WithEvents msg_variable As TextBox
    Public WithEvents note32 As TextBox
    Public WithEvents note31 As TextBox
    Public WithEvents note30 As TextBox
    Public WithEvents Copier_carte As Button
    Public WithEvents Tester_carte As Button
    Public WithEvents Effacer_carte As Button
    Public WithEvents Infos_carte As Button
    Public WithEvents Frame1 As GroupBox
    Public WithEvents Processeur As TextBox
    Public WithEvents Timer1 As Timer
    Public WithEvents Delai_init_demo As TextBox
    Public WithEvents Delai_init As TextBox
    Public WithEvents Pas_ech As TextBox
    Public WithEvents vitesse As TextBox
    Public WithEvents Label3 As Label
    Public WithEvents Label1 As Label
    Public WithEvents Label36 As Label
    Public WithEvents Label34 As Label
    Public WithEvents Label6 As Label
    Public WithEvents Label11 As Label
    Public WithEvents Label5 As Label
    Public WithEvents Frame4 As GroupBox
    Public WithEvents pseudoMidi As CheckBox
    Public WithEvents mode42 As CheckBox
    Public WithEvents Titre As TextBox
    Public WithEvents Option32 As CheckBox
    Public WithEvents choixb As CheckBox
    Public WithEvents choixa As CheckBox
    Public WithEvents port As TextBox
    Public WithEvents Text1 As TextBox
    Public WithEvents gauge1 As ProgressBar
    Public WithEvents programmer As Button
    Public WithEvents Label9 As Label
    Public WithEvents Label7 As Label
    Public WithEvents Label2 As Label
    Public WithEvents Label4 As Label
    Public WithEvents Frame3 As GroupBox
    Public WithEvents Label40 As Label
End Class
