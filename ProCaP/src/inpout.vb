''' <summary>
''' What the forms share: the organ's note table, the user's documents folder, the binary and hex
''' conversions of the card lines, a wait that keeps the windows alive, and the player parameters
''' last read from or sent to the board (Form9 compares its controls with them).
''' </summary>
Module inpout
    ''' <summary>
    ''' MIDI number played by each slot of a card line; 0 marks an unused slot.
    ''' </summary>
    Public numeros_midi_orgue(44) As Integer
    Public mesdoc_dir As String = ""

    Public etat_1, etat_2, etat_3, etat_4, etat_5, etat_6 As Integer
    Public etat_div As String = ""
    Public etat_cmb1 As String = ""
    Public etat_cmb2 As String = ""
    Public etat_cmb4 As String = ""

    ''' <summary>
    ''' The nb_bits low bits of valeur, most significant first: Val2StrBin(5, 4) gives "0101".
    ''' </summary>
    Public Function Val2StrBin(ByVal valeur As Integer, ByVal nb_bits As Integer) As String
        Dim chaine As String = ""
        For i As Integer = nb_bits - 1 To 0 Step -1
            chaine &= CStr((valeur >> i) And 1)
        Next i
        Return chaine
    End Function

    ''' <summary>
    ''' The value of a string of 0 and 1, most significant first: "0101" gives 5.
    ''' </summary>
    Public Function StrBin2Val(ByVal chaine As String) As Integer
        Dim valeur As Integer = 0
        For Each c As Char In chaine
            valeur = valeur * 2 + If(c = "1"c, 1, 0)
        Next
        Return valeur
    End Function

    ''' <summary>
    ''' The value of a hexadecimal number: "4D" gives 77.
    ''' </summary>
    Public Function dec(ByVal hexa As String) As Integer
        Return Convert.ToInt32(hexa.Trim(), 16)
    End Function

    ''' <summary>
    ''' Waits ms milliseconds while the windows, the timers and the serial port go on.
    ''' </summary>
    Public Sub wait(ByVal ms As Integer)
        Dim fin As Date = Date.Now.AddMilliseconds(ms)
        Do While Date.Now < fin
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(1)
        Loop
    End Sub
End Module
