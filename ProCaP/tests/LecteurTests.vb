''' <summary>
''' The player's parameters, odometer and EEPROM (Outils > Paramètres du lecteur, Form9), against
''' the programmer stand-in's EEPROM file.
''' </summary>
Public Class LecteurTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit calls Dispose after every test of this class, so the programmer is stopped even when
    ''' an assertion fails.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ArreterProgrammateur()
    End Sub

    ''' <summary>
    ''' Reads back the EEPROM image file that the tests also write, to see what the parameters
    ''' window stored.
    ''' </summary>
    Private Shared Function Eeprom() As Byte()
        Return File.ReadAllBytes(Fichier("eeprom3.bin"))
    End Function

    ''' <summary>
    ''' The EEPROM content is written before connecting, so the parameters window reads this content
    ''' when it opens.
    ''' </summary>
    Private Shared Sub Ouvrir_parametres(ByVal f As ProCaP.Form1, Optional ByVal contenu As Byte() = Nothing)
        If contenu IsNot Nothing Then File.WriteAllBytes(Fichier("eeprom3.bin"), contenu)
        f.port.Text = "3"
        f.connexion()
        f.fenetre_params.PerformClick()
        Assert.EndsWith("Paramètres du lecteur lus", f.service_message.Text)
    End Sub

    ''' <summary>
    ''' A blank EEPROM of 1024 bytes all set to 255; read from it, the window shows its defaults
    ''' (Check5 and Check6 checked, D9).
    ''' </summary>
    Private Shared Function Neuve() As Byte()
        Return Enumerable.Repeat(CByte(255), 1024).ToArray()
    End Function

    <Fact>
    Public Sub Les_parametres_valides_par_OK_sont_relus_a_l_ouverture_suivante()
        DemarrerProgrammateur(3)
        Executer(Sub(f)
                     Ouvrir_parametres(f, Neuve())
                     Dim p = ProCaP.Form9.DefInstance
                     Assert.Contains("Version du lecteur : Lect. V1.0", f.service_message.Text)
                     Assert.Equal(CheckState.Checked, p.Check5.CheckState)
                     Assert.Equal(CheckState.Checked, p.Check6.CheckState)
                     Assert.Equal("D9", p.Combo4.Text)
                     p.Text1.Text = "4"
                     p.Check4.CheckState = CheckState.Checked
                     p.Check3.CheckState = CheckState.Checked
                     p.Combo4.SelectedIndex = 1
                     p.Combo2.SelectedIndex = 2
                     p.Valider.PerformClick()
                     ' Offset 899 onward after OK; offset 900 is one less than the divisor typed
                     ' in Text1, so 4 gives 3.
                     Assert.Equal(New Byte() {3, 3, 7, 1, 1, 255, 2}, Eeprom().Skip(899).Take(7).ToArray())
                     Assert.Contains("Sortie midi TX : enregistré dans le lecteur", f.service_message.Text)
                     ' A second OK with nothing changed writes nothing and says so.
                     p.Valider.PerformClick()
                     Assert.EndsWith("Aucune modification apportée", f.service_message.Text)
                     p.Close()
                     ' The window is closed and opened again, so the values below come from the
                     ' EEPROM, not from the old window.
                     f.fenetre_params.PerformClick()
                     p = ProCaP.Form9.DefInstance
                     Assert.Equal("4", p.Text1.Text)
                     Assert.Equal(CheckState.Unchecked, p.Check5.CheckState)
                     Assert.Equal(CheckState.Checked, p.Check4.CheckState)
                     Assert.Equal(CheckState.Checked, p.Check3.CheckState)
                     Assert.Equal("TX", p.Combo4.Text)
                     Assert.Equal("Aucun", p.Combo2.Text)
                     ' A divisor typed with a stray letter counts as its number.
                     p.Text1.Text = "5x"
                     p.Valider.PerformClick()
                     ' The divisor 5x is read as 5 and stored as 4.
                     Assert.Equal(New Byte() {3, 4}, Eeprom().Skip(899).Take(2).ToArray())
                     p.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Une_table_des_sorties_choisie_dans_Params_arrive_dans_l_EEPROM()
        DemarrerProgrammateur(3)
        Executer(Sub(f)
                     Ouvrir_parametres(f, Neuve())
                     Dim p = ProCaP.Form9.DefInstance
                     ' The answer for the file dialog is queued first, as picking entry 1 of
                     ' Combo1 asks for a table of outputs from the Params folder.
                     RepondreFichier(f.OpenFileDialog1, Path.Combine(ProCaP.inpout.mesdoc_dir, "ProCaP II", "Params", "Sorties_29_32.sor"))
                     p.Combo1.SelectedIndex = 1
                     p.Valider.PerformClick()
                     Assert.Equal(CByte(1), Eeprom()(904))
                     ' The table goes to offsets 906 to 950: outputs 1 to 32, then 13 bytes left
                     ' at 255.
                     Assert.Equal(Enumerable.Range(1, 32).Select(Function(n) CByte(n)).Concat(Enumerable.Repeat(CByte(255), 13)), Eeprom().Skip(906).Take(45))
                     ' The choice of a list cancelled: nothing goes to the board.
                     RepondreFichier(f.OpenFileDialog1)
                     p.Combo2.SelectedIndex = 1
                     p.Valider.PerformClick()
                     ' With the dialog cancelled, offset 905 keeps the blank value 255.
                     Assert.Equal(CByte(255), Eeprom()(905))
                     p.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Alt_Z_remet_tous_les_parametres_par_defaut()
        DemarrerProgrammateur(3)
        ' Offsets 895 to 966 are set to 1, so the test can see which bytes Alt+Z resets and which
        ' it keeps.
        Dim reglee As Byte() = Neuve()
        For ad As Integer = 895 To 966
            reglee(ad) = 1
        Next
        Executer(Sub(f)
                     Ouvrir_parametres(f, reglee)
                     Dim p = ProCaP.Form9.DefInstance
                     Assert.Equal("TX", p.Combo4.Text)
                     Dim questions = RepondreMessage(DialogResult.Yes)
                     AltTouche(p, Keys.Z)
                     Assert.Single(questions)
                     ' Alt+Z, answered Yes, puts offsets 899 to 966 back to 255 but leaves the
                     ' four bytes from 895 as they were.
                     Assert.True(Eeprom().Skip(899).Take(68).All(Function(o) o = 255))
                     Assert.True(Eeprom().Skip(895).Take(4).All(Function(o) o = 1))
                     Assert.Equal("D9", p.Combo4.Text)
                     Assert.Equal("Défaut", p.Combo1.Text)
                     p.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub L_odometre_et_le_contenu_de_l_EEPROM_sont_montres()
        DemarrerProgrammateur(3)
        Dim contenu As Byte() = Neuve()
        ' The four bytes from 895 are read as one big-endian count of seconds: &H00012C3B = 76859
        ' s, that is 21 h (75600 s), 20 min (1200 s) and 59 s.
        contenu(895) = 0 : contenu(896) = 1 : contenu(897) = &H2C : contenu(898) = &H3B
        Executer(Sub(f)
                     Ouvrir_parametres(f, contenu)
                     Dim p = ProCaP.Form9.DefInstance
                     AltTouche(p, Keys.O)
                     Assert.Equal("21 h 20 min 59 s", ProCaP.Form5.DefInstance.Label2.Text)
                     AltTouche(p, Keys.E)
                     ' The dump shows 16 bytes a row with decimal offsets: the 0880 row ends with
                     ' byte 895 (00), and the 0896 row starts with the other three bytes set
                     ' above.
                     Assert.Contains("0880 : FF FF FF FF FF FF FF FF FF FF FF FF FF FF FF 00", ProCaP.Form6.DefInstance.Text1.Text)
                     Assert.Contains("0896 : 01 2C 3B FF", ProCaP.Form6.DefInstance.Text1.Text)
                     ' The board unplugged while the window is open: each one says it failed.
                     ArreterProgrammateur()
                     Patienter(1000)
                     AltTouche(p, Keys.O)
                     Assert.Equal("Lecture impossible", ProCaP.Form5.DefInstance.Label2.Text)
                     AltTouche(p, Keys.E)
                     Assert.Equal("Lecture interrompue après 0 octets", ProCaP.Form6.DefInstance.Text1.Text)
                     p.Check4.CheckState = CheckState.Checked
                     p.Valider.PerformClick()
                     Assert.EndsWith(" : échec de l'écriture dans le lecteur", f.service_message.Text)
                     ProCaP.Form5.DefInstance.Close()
                     ProCaP.Form6.DefInstance.Close()
                     p.Close()
                 End Sub)
    End Sub
End Class
