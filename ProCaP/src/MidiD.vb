' Converts a Standard MIDI File, read in binary from p_filein, into fixed-width text records added
' to Form1's Liste_tran list: one per channel, system and meta event, a NOTE plus NOOF pair per
' finished note, then a HEAD and an ENDF record. PP_MidiD drives the parse. getnum_sub hands out
' one byte at a time from a window that getrec_sub refills from the file, compword_sub decodes
' big-endian fields, and the write subs format each record through the coord2scr helpers. Every
' time is given as a tick count and as milliseconds. The milliseconds come from a tempo table,
' which the first track's tempo events fill in a format 1 file and which each later track replays.
' All state lives in module fields that these subs share, and Option Compare Text makes string
' tests such as p_pedaal = "Y" case-insensitive.
Option Compare Text
Module MidiD
    ''' <summary>
    ''' Path of the MIDI file opened at the start of PP_MidiD; it is also written into the HEAD
    ''' record.
    ''' </summary>
    Public p_filein As String = ""
    Dim p_progname As String = ""
    Dim p_versie As String = ""
    Dim p_homedir As String = ""
    Dim p_fileout As String = ""
    Dim p_listout As String = ""
    Dim p_tempcom As String = ""
    Dim p_docfile As String = ""
    Dim p_dispfile As String = ""
    Dim p_klhelp As Integer
    Dim p_dispupdate As Integer
    Dim p_dispprint As Integer
    ''' <summary>
    ''' Zero after a parse that ends normally; the err subs set 1, 2, 3, 5, 6 or 7 before throwing,
    ''' and 4 is never set here.
    ''' </summary>
    Public p_rc As Integer
    ''' <summary>
    ''' When nonzero, read as beats per minute and forces one fixed tempo for the whole file; tempo
    ''' events are then still written as TEMP records but no longer change the timing.
    ''' </summary>
    Dim p_tempo As Integer
    Dim p_listtempo As Integer
    Dim p_listnoton As Integer
    Dim p_listnotof As Integer
    Dim p_listmeta As Integer
    Dim p_listother As Integer
    Dim p_listdeltas As Integer
    Dim p_listhex As Integer
    Dim p_listhead As Integer
    Dim p_listtrack As Integer
    Dim p_tran1 As String = ""
    Dim p_tran1s As String = ""
    Dim p_tran2 As String = ""
    Dim p_tran2s As String = ""
    Dim p_tran3 As String = ""
    Dim p_tran3s As String = ""
    Dim p_text As String = ""
    Dim p_record As String = ""
    ''' <summary>
    ''' Empty after success; otherwise holds the error text, which for codes 1 to 3 includes the hex
    ''' offset of the event being read.
    ''' </summary>
    Public p_msg As String = ""
    ''' <summary>
    ''' "Y" in any case turns on sustain-pedal handling through controller 64; with any other value,
    ''' notes end at their note-off.
    ''' </summary>
    Dim p_pedaal As String = ""

    ''' <summary>
    ''' Scratch values shared by several subs; i and c are loop counters also used inside
    ''' compword_sub and pedaaloff_sub, so those subs must not be called from inside a loop over i
    ''' or c.
    ''' </summary>
    Dim i, c, int1, long1, int2, long2, int3, long3 As Integer
    Dim single1, single2, single3 As Single
    Dim maattel, maatnoem, metronticks, aant32per4e As Integer

    ''' <summary>
    ''' filepoint is the 1-based file position of the next FileGet; midipoint counts bytes consumed
    ''' from the start of the file; midipointsav holds midipoint just before an event's status byte
    ''' and is the offset named in error messages.
    ''' </summary>
    Dim filepoint, fileleng, midipoint, midipointsav As Integer
    ''' <summary>
    ''' Each refill gives bufsize readable bytes plus bufovfl bytes of lookahead, so multi-byte
    ''' fields and texts that cross the window end can still be cut straight from inbuf; bufmax is
    ''' the index where the readable window ends.
    ''' </summary>
    Dim bufsize, bufovfl, bufmax, bufleng, headleng As Integer
    Dim byte1 As String = ""
    Dim byte2 As String = ""
    Dim byte3 As String = ""
    Dim compcnt, compresult As Integer
    Dim nextbuf As String = ""
    Dim inbuf As String = ""
    Dim headconst As String = ""
    Dim trackconst As String = ""
    Dim compfield As String = ""
    ''' <summary>
    ''' formaat is the SMF format, aanttracks the track count (one less for format 1), and
    ''' ticksperkwart the ticks per quarter note.
    ''' </summary>
    Dim headlen, formaat, aanttracks, ticksperkwart As Integer
    Dim hr, mn, se, fr, ff As Integer
    Dim keysrt, minmaj As Integer
    ''' <summary>
    ''' Milliseconds per tick at the tempo in force: microseconds per quarter / ticks per quarter /
    ''' 1000.
    ''' </summary>
    Dim milsecpertick As Single
    ''' <summary>
    ''' tempoinx is the tempo-table cursor and insert point for tracks after the first; tempoinxt0
    ''' is the cursor while track 0 of a format 1 file is read; tempoforce is 1 when p_tempo fixes
    ''' the tempo.
    ''' </summary>
    Dim tempotabsize, tempoinx, tempomaxinx, temponew, tempoforce, tempomicr, tempoinxt0 As Integer
    ''' <summary>
    ''' tmpdeltab holds the tick where each tempo starts and tmpmictab its microseconds per quarter;
    ''' the slot after the last real entry always holds 9999999, so the catch-up loops stop there.
    ''' </summary>
    Dim tmpdeltab(5000), tmpmictab(5000) As Integer
    ''' <summary>
    ''' Indexed by channel (1 to 16) and key (0 to 127). noterep counts note-ons not yet released,
    ''' and notestart is the tick where the sounding note began, or -1 when the key is silent.
    ''' </summary>
    Dim noterep(16, 127), notestart(16, 127) As Integer
    ''' <summary>
    ''' notevoor holds the milliseconds a sounding note had already lasted before its notestart was
    ''' moved to a tempo change; notevel keeps the velocity of its first note-on.
    ''' </summary>
    Dim notevoor(16, 127), notevel(16, 127) As Single
    Dim hexnul As String = ""
    Dim tran1s As String = ""
    Dim tran1 As String = ""
    Dim nootchar As String = ""
    Dim notexfrom As String = ""
    Dim notexto As String = ""
    Dim notey As String = ""
    Dim textfld As String = ""
    ''' <summary>
    ''' 1 while the sustain pedal is down on that channel and p_pedaal is "Y".
    ''' </summary>
    Dim swpedaal(16) As Integer
    ''' <summary>
    ''' deltatotaal is the running tick count in the current track; nbasedelta and nbasemilsec are
    ''' the tick and millisecond time of the last tempo change applied, and every tick-to-ms
    ''' conversion starts from them.
    ''' </summary>
    Dim curtrack, deltatotaal, deltaticks, nbasedelta, noteend As Integer
    Dim nbasemilsec, xbeg, xend, notel As Single
    Dim bufinx, num, delta, stat, vel, typ, leng, seqn, mqtr, sngp, sngs As Integer
    Dim teller, fld1, fld2, Note, chan, trk, kaft, patch, contnr, contval, caft, pben As Integer
    Dim aantnoteon, aantnoteoff, deltamax As Integer
    Dim rc As Double
    Dim nootnaam(12) As String
    ''' <summary>
    ''' Latest note end in milliseconds over all tracks, written in the HEAD record.
    ''' </summary>
    Dim boekleng As Single
    Dim lynpermaat, kwartleng As Integer
    Dim command As String = ""
    Dim tabid As String = ""
    Dim recout As String = ""
    Dim pos6 As String = ""
    Dim aantlijn As Integer
    Dim coord, hcoord As Double
    Dim signx As Single
    Dim corrind As String = ""
    Dim corr1 As String = ""
    Dim corrmaat As String = ""
    Dim marker As String = ""
    Dim swklaar As Integer
    Dim markleng, textlen, textrest, textvolg As Integer
    Dim text_Renamed As String = ""
    Dim texthulp As String = ""
    Dim texttyp As Single
    ''' <summary>
    ''' Parses p_filein and adds one record per event to Liste_tran, then a HEAD record with the
    ''' song length and an ENDF record. The error subs report an outcome through p_rc (1..7) and
    ''' p_msg, and end the parse.
    ''' </summary>
    Public Sub PP_MidiD()
        ' Indexed by key number Mod 12, with C at 0.
        nootnaam(0) = "C"
        nootnaam(1) = "C#"
        nootnaam(2) = "D"
        nootnaam(3) = "D#"
        nootnaam(4) = "E"
        nootnaam(5) = "F"
        nootnaam(6) = "F#"
        nootnaam(7) = "G"
        nootnaam(8) = "G#"
        nootnaam(9) = "A"
        nootnaam(10) = "A#"
        nootnaam(11) = "B"
        nootchar = ""
        ' getrec_sub fills its receive string with this character, so that FileGet reads exactly
        ' as many bytes as the string is long.
        hexnul = Chr(0).ToString
        filepoint = 1
        midipoint = 0   'evenueele startposities zijn bytenummer+1
        ' Refills bring 1000 readable bytes plus 100 bytes of lookahead; see getrec_sub.
        bufsize = 1000
        bufovfl = 100
        bufmax = 0
        bufleng = 0
        nextbuf = ""
        maattel = 4
        maatnoem = 4
        fileleng = 0
        inbuf = " "
        headconst = "MThd"
        trackconst = "MTrk"
        compfield = "0000"
        curtrack = 0
        textvolg = 0 ' wordt 1 als er een text gelezen wordt als je dan meer nieuwe teksten leest, elke tekst wordt op een nieuwe regel geschreven.
        For c = 0 To 16
            swpedaal(c) = 0
        Next
        ' Highest insert index allowed before err7_sub; the arrays have 5001 slots, so writing at
        ' tempoinx + 1 stays in range.
        tempotabsize = 4999
        tempoinx = 0
        tempomaxinx = 0
        temponew = 500000  '=120 beats per minute, dus een kwart in 0,5 sec, 500 msec, 500000 microsecondes
        tempoforce = 0
        tempomicr = 0
        p_rc = 0
        p_msg = ""
        boekleng = 0
        For c = 0 To 16
            For i = 0 To 127
                notestart(c, i) = -1
                noterep(c, i) = 0
                notevoor(c, i) = 0
                notevel(c, i) = 0
            Next
        Next


        ' File number 1 stays open for the whole parse; getrec_sub reads from it, and FileClose(1)
        ' or vertaal_einde_sub closes it.
        FileOpen(1, p_filein, OpenMode.Binary, OpenAccess.Read)  ' midifile
        ' Counts the bytes still unread; each call to getrec_sub lowers it.
        fileleng = LOF(1)
        filepoint = 1
        bufinx = 0
        midipoint = 0
        midipointsav = 0
        inbuf = ""
        'controle header info: MThd, len, format, number tracks, delta-ticks per quarter (kwart)
        'MThd
        getrec_sub()
        If inbuf.StartsWith(headconst) = False Then
            err5_sub()
        End If
        ' Header layout: length at offset 4 (4 bytes), format at 8, track count at 10 and ticks
        ' per quarter at 12, all big-endian.
        compfield = inbuf.Substring(4, Math.Min(4, inbuf.Length - 4))
        compcnt = 4
        compword_sub()
        headleng = compresult
        compfield = inbuf.Substring(8, Math.Min(2, inbuf.Length - 8))
        compcnt = 2
        compword_sub()
        formaat = compresult
        compfield = inbuf.Substring(10, Math.Min(2, inbuf.Length - 10))
        compcnt = 2
        compword_sub()
        aanttracks = compresult
        ' In format 1, tracks are numbered from 0, so track 0, which carries the tempo map, takes
        ' the curtrack = 0 path below; in other formats, tracks are numbered from 1.
        If formaat = 1 Then
            curtrack = -1
            aanttracks = aanttracks - 1
        End If
        compfield = inbuf.Substring(12, Math.Min(2, inbuf.Length - 12))
        compcnt = 2
        compword_sub()
        ticksperkwart = compresult
        tmpdeltab(0) = 0
        tmpmictab(0) = temponew ' startwaarde
        tempoinx = 0
        tempomaxinx = 0
        If p_tempo = 0 Then
            'nothing
        Else
            ' Example: p_tempo 100 gives 60/100*1000000 = 600000 microseconds per quarter.
            temponew = ((60 / p_tempo) * 1000000)
            tmpmictab(0) = temponew
            tempoforce = 1
        End If
        tmpdeltab(1) = 9999999 ' een deltawaarde die niet bereikt wordt voor de eerste tempochange
        tempomicr = tmpmictab(0)
        ' Example: 500000 microseconds at 480 ticks per quarter gives 500000/480/1000 = 1.0417 ms
        ' per tick.
        milsecpertick = (tempomicr / ticksperkwart) / 1000
        maattel = 4
        maatnoem = 4
        ' Skips the 8-byte MThd chunk head and its body. bufinx is the 1-based position of the
        ' last byte read, so the next getnum_sub reads the first byte after the header.
        bufinx = 8 + headleng
        midipoint = 8 + headleng
        Do
            curtrack = curtrack + 1
            If curtrack > aanttracks Then Exit Do
            ' Reads the "M" so that bufinx points at it; the test then compares four characters
            ' starting from there.
            getnum_sub()
            If inbuf.Substring(bufinx - 1, Math.Min(4, inbuf.Length - (bufinx - 1))) <> trackconst Then
                err6_sub()
            End If
            bufinx = bufinx + 4
            midipoint = midipoint + 4
            ' The four length bytes are decoded, but the track's end is found at the end-of-track
            ' meta event (type 47), not from this length.
            compfield = inbuf.Substring(bufinx - 1, Math.Min(4, inbuf.Length - (bufinx - 1)))
            ' The step is +3, not +4, because bufinx already stands on the first length byte;
            ' afterwards it stands on the last one.
            bufinx = bufinx + 3
            midipoint = midipoint + 3
            compcnt = 4
            compword_sub()
            ' Each track starts with no sounding notes, so keys left open at the end of the
            ' previous track produce no record.
            For c = 0 To 16
                For i = 0 To 127
                    notestart(c, i) = -1
                    noterep(c, i) = 0
                    notevel(c, i) = 0
                Next
            Next
            deltatotaal = 0
            aantnoteon = 0
            aantnoteoff = 0
            ' Each track replays the tempo table from entry 0. Its tick 0 fires at the first event
            ' and loads the starting tempo.
            tempoinx = 0
            tempoinxt0 = 0
            tempomicr = tmpmictab(0)
            milsecpertick = (tempomicr / ticksperkwart) / 1000
            nbasedelta = 0
            nbasemilsec = 0
            Do
                'start event line
                delta = 0
                getnum_sub()
                If num < 128 Then
                    delta = delta + num
                Else
                    delta = delta + (num - 128)
                    delta = delta * 128
                    getnum_sub()
                    If num < 128 Then
                        delta = delta + num
                    Else
                        delta = delta + (num - 128)
                        delta = delta * 128
                        getnum_sub()
                        If num < 128 Then
                            delta = delta + num
                        Else
                            delta = delta + (num - 128)
                            delta = delta * 128
                            getnum_sub()
                            If num < 128 Then
                                delta = delta + num
                            Else
                                err2_sub()
                            End If
                        End If
                    End If
                End If
                deltatotaal = deltatotaal + delta
                ' With a forced tempo, milsecpertick keeps its start value and no table entries
                ' are applied.
                If tempoforce = 0 Then
                    '1e versie spreekt tempowissel aan
                    '2e versie herhaalt allt tempowissels
                    If curtrack > 0 Then
                        Do While deltatotaal >= tmpdeltab(tempoinx)
                            'tempochange, save msec tijdens vorige tempo
                            noteend = tmpdeltab(tempoinx)
                            ' Splits each sounding note at the change: the ms played at the old
                            ' rate go into notevoor and its start moves to the change tick, so
                            ' klanknote_sub can add the two parts.
                            For c = 0 To 16
                                For i = 0 To 127
                                    If notestart(c, i) <> -1 Then
                                        notevoor(c, i) = notevoor(c, i) + ((noteend - notestart(c, i)) * milsecpertick)
                                        notestart(c, i) = tmpdeltab(tempoinx)
                                    End If
                                Next
                            Next
                            ' Moves the conversion base to the change tick. Example: 960 ticks
                            ' since the last base at 1.0417 ms per tick adds 1000 ms to
                            ' nbasemilsec.
                            single1 = (tmpdeltab(tempoinx) - nbasedelta) * milsecpertick
                            nbasemilsec = nbasemilsec + single1
                            nbasedelta = tmpdeltab(tempoinx)
                            tempomicr = tmpmictab(tempoinx)
                            milsecpertick = (tempomicr / ticksperkwart) / 1000
                            tempoinx = tempoinx + 1
                        Loop
                    Else
                        ' Track 0 of a format 1 file follows the table with its own cursor,
                        ' because tempoinx is the insert point for the tempo events being read
                        ' there; notes in this track are not split.
                        Do While deltatotaal >= tmpdeltab(tempoinxt0)
                            'tempochange, save msec tijdens vorige tempo
                            single1 = (tmpdeltab(tempoinxt0) - nbasedelta) * milsecpertick
                            nbasemilsec = nbasemilsec + single1
                            nbasedelta = tmpdeltab(tempoinxt0)
                            tempomicr = tmpmictab(tempoinxt0)
                            milsecpertick = (tempomicr / ticksperkwart) / 1000
                            tempoinxt0 = tempoinxt0 + 1
                        Loop
                    End If
                Else
                    ' do nothing
                End If
                ' Saved so that an error message names the offset of the event that failed.
                midipointsav = midipoint
                getnum_sub()
                ' Running status: a data byte here reuses the previous channel status, and the
                ' byte is stepped back so that the data reader gets it again. Any other previous
                ' status is an error.
                If num < 128 Then
                    Select Case stat
                        Case 128 To 239
                            bufinx = bufinx - 1
                            midipoint = midipoint - 1
                        Case Else
                            err3_sub()
                    End Select
                Else
                    stat = num
                End If

                ' Channels are numbered 1 to 16, taken as the status minus the start of its range
                ' plus one; for example, 144 (note-on) gives chan 1.
                Select Case stat
                    Case 128 To 143
                        aantnoteoff = aantnoteoff + 1
                        getnum_sub()
                        ' And 127 keeps the key within 0..127, the bounds of the note arrays.
                        Note = num And 127
                        getnum_sub()
                        chan = stat - 127
                        trk = curtrack
                        noteoff_sub()
                    Case 144 To 159
                        getnum_sub()
                        Note = num And 127
                        getnum_sub()
                        vel = num
                        chan = stat - 143
                        trk = curtrack
                        ' A note-on with velocity 0 is counted and handled as a note-off.
                        If num = 0 Then
                            aantnoteoff = aantnoteoff + 1
                            noteoff_sub()
                        Else
                            aantnoteon = aantnoteon + 1
                            noteon_sub()
                        End If
                    Case 160 To 175
                        chan = stat - 159
                        getnum_sub()
                        Note = num
                        getnum_sub()
                        kaft = num
                        writekaft_sub()
                    Case 176 To 191
                        chan = stat - 175
                        getnum_sub()
                        contnr = num
                        getnum_sub()
                        contval = num
                        ' Controller 64 is the sustain pedal, and values of 64 and up mean down.
                        ' Lifting the pedal ends the notes already released on that channel. CONC
                        ' is written for every controller either way.
                        If contnr = 64 Then
                            If contval > 63 Then
                                If p_pedaal = "Y" Then
                                    swpedaal(chan) = 1
                                End If
                            Else
                                If p_pedaal = "Y" Then
                                    swpedaal(chan) = 0
                                    pedaaloff_sub()
                                End If
                            End If
                        End If
                        writeconc_sub()
                    Case 192 To 207
                        chan = stat - 191
                        getnum_sub()
                        patch = num
                        writeprgc_sub()
                    Case 208 To 223
                        chan = stat - 207
                        getnum_sub()
                        caft = num
                        writecaft_sub()
                    Case 224 To 239
                        chan = stat - 223
                        getnum_sub()
                        fld1 = num
                        getnum_sub()
                        fld2 = num
                        pben = fld1 + (fld2 * 128)
                        writepben_sub()
                    Case 240
                        'this record needs no further action, we have to skip to the eox number AFH, skip the data bytes
                        getnum_sub()
                        ' Reads up to and including a byte of 247; no record is written for this
                        ' event.
                        Do Until num = 247
                            getnum_sub()
                        Loop
                    Case 241
                        ' one data byte follows
                        getnum_sub()
                        mqtr = num
                        writemqtr_sub()
                    Case 242
                        getnum_sub()
                        fld1 = num
                        getnum_sub()
                        fld2 = num
                        ' 14-bit value with the low 7 bits first: fld1 5 and fld2 2 give 5 + 2*128
                        ' = 261.
                        sngp = fld1 + (fld2 * 128)
                        writesngp_sub()
                    Case 243
                        getnum_sub()
                        sngs = num
                        writesngs_sub()
                    ' Written as a bare record named by its code, with time and tick only; no data
                    ' bytes are read.
                    Case 244 To 254
                        Select Case stat
                            Case 244
                                textfld = "F4XX"
                            Case 245
                                textfld = "F5XX"
                            Case 246
                                textfld = "F6XX"
                            Case 247
                                textfld = "F7XX"
                            Case 248
                                textfld = "F8XX"
                            Case 249
                                textfld = "F9XX"
                            Case 250
                                textfld = "FAXX"
                            Case 251
                                textfld = "FBXX"
                            Case 252
                                textfld = "FCXX"
                            Case 253
                                textfld = "FDXX"
                            Case 254
                                textfld = "FEXX"
                        End Select
                        writereal_sub()
                    Case 255
                        getnum_sub()
                        typ = num
                        getnum_sub()
                        leng = num
                        ' The meta length is read as at most two variable-length bytes: 129 then
                        ' 16 gives 1*128+16 = 144.
                        If leng > 127 Then
                            leng = leng - 128
                            leng = leng * 128
                            getnum_sub()
                            leng = leng + num
                        End If

                        Select Case typ
                            Case 0
                                'SEQN 2 bytes
                                getnum_sub()
                                fld1 = num
                                getnum_sub()
                                fld2 = num
                                ' The sequence number is big-endian, unlike the pitch bend and
                                ' song position values above.
                                seqn = fld1 * 256
                                seqn = seqn + fld2
                                writeseqn_sub()
                            Case 1 To 7
                                'TEXT 1; AUTH 2; TNAM/TRACK NAME 3; INST 4; LYRC 5; MARK 6; CUEP 7; overige 8 t/m 14 overige text
                                'voorlopig geen transponering van misc text
                                getnum_sub()
                                ' The getnum_sub before this line leaves bufinx on the first text
                                ' byte. The text is then cut from inbuf and bufinx moved to its
                                ' last byte, so the text must lie within the loaded window plus
                                ' lookahead.
                                textfld = inbuf.Substring(bufinx - 1, Math.Min(leng, inbuf.Length - (bufinx - 1)))
                                bufinx = bufinx + leng - 1
                                midipoint = midipoint + leng - 1
                                writetext_sub()
                            Case 47
                                ' End of track: on each channel whose pedal is still down, the
                                ' released notes are ended here at the current tick.
                                For chan = 0 To 16
                                    If swpedaal(chan) = 1 Then
                                        pedaaloff_sub()
                                        swpedaal(chan) = 0
                                    End If
                                Next
                                ' Leaves the event loop only; the outer loop moves on to the next
                                ' track.
                                Exit Do
                            Case 81
                                ' In format 1, tempo events in tracks after track 0 have their
                                ' three data bytes skipped (the length byte was already read), so
                                ' only track 0 builds the tempo map.
                                If formaat = 1 And curtrack > 0 Then
                                    bufinx = bufinx + 3
                                    midipoint = midipoint + 3
                                Else
                                    getnum_sub()
                                    ' Three-byte big-endian microseconds per quarter; the
                                    ' getnum_sub above places bufinx on its first byte, and +2
                                    ' moves it to the last.
                                    compfield = inbuf.Substring(bufinx - 1, Math.Min(3, inbuf.Length - (bufinx - 1)))
                                    bufinx = bufinx + 2
                                    midipoint = midipoint + 2
                                    compcnt = 3
                                    compword_sub()
                                    temponew = compresult
                                    writetemp_sub()
                                    If tempoforce = 0 Then
                                        '1e versie spreekt tempowissel aan; 2e versie herhaal alles
                                        If formaat = 1 Then
                                            tempoinx = tempoinx + 1
                                        End If
                                        If tempoinx >= tempotabsize Then
                                            err7_sub()
                                            Exit Sub
                                        End If
                                        tempomaxinx = tempomaxinx + 1
                                        ' A change at tick T takes effect when the next event is
                                        ' read with deltatotaal >= T; with delta 0, that is the
                                        ' very next event.
                                        tmpdeltab(tempoinx + 1) = 9999999 ' een deltawaarde die niet bereikt wordt voor de volgende tempochange
                                        tmpmictab(tempoinx) = temponew
                                        tmpdeltab(tempoinx) = deltatotaal
                                    End If
                                End If
                            Case 88
                                getnum_sub()
                                ' The denominator byte is a power of two, so 3 gives 8; values
                                ' above 5 keep the previous maatnoem.
                                maattel = num
                                getnum_sub()
                                If num = 0 Then maatnoem = 1
                                If num = 1 Then maatnoem = 2
                                If num = 2 Then maatnoem = 4
                                If num = 3 Then maatnoem = 8
                                If num = 4 Then maatnoem = 16
                                If num = 5 Then maatnoem = 32
                                getnum_sub()
                                metronticks = num
                                getnum_sub()
                                aant32per4e = num
                                writetime_sub()
                            Case 84
                                getnum_sub()
                                hr = num
                                getnum_sub()
                                mn = num
                                getnum_sub()
                                se = num
                                getnum_sub()
                                fr = num
                                getnum_sub()
                                ff = num
                                writesmpt_sub()
                            Case 89
                                getnum_sub()
                                keysrt = num
                                getnum_sub()
                                minmaj = num
                                writekeys_sub()
                            Case Else
                                ' The meta data, leng bytes, is skipped unread.
                                bufinx = bufinx + leng
                                midipoint = midipoint + leng

                        End Select
                End Select
            Loop

        Loop
        FileClose(1)
        ' The song length is written after the file name as a 7-digit field, so it must stay
        ' within 0..9999999 ms.
        recout = "HEAD ##10000 "
        ' Latest note end in ms over all tracks.
        coord = boekleng
        recout = recout + " " + p_filein
        coord2scr7_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
        ' ENDF carries the largest 7-digit value and closes the record list.
        recout = "ENDF 9999999"
        Form1.DefInstance.Liste_tran.Items.Add(recout)
        FileClose(2)
        vertaal_einde_sub()
    End Sub

    ''' <summary>
    ''' Returns in num the next byte of the file and advances bufinx and midipoint by one. When the
    ''' window is used up, the lookahead after bufmax becomes the start of inbuf, bufinx is shifted
    ''' back by bufmax, and getrec_sub appends the next chunk; with no file bytes left, this is an
    ''' unexpected end of file.
    ''' </summary>
    Private Sub getnum_sub()
        If bufinx < bufmax Then
            'nothing
        Else
            If fileleng = 0 Then err1_sub()
            inbuf = inbuf.Substring(bufmax, Math.Min(bufovfl, inbuf.Length - bufmax))
            bufinx = bufinx - bufmax
            getrec_sub()
        End If
        bufinx = bufinx + 1
        midipoint = midipoint + 1
        byte1 = inbuf.Substring(bufinx - 1, Math.Min(1, inbuf.Length - (bufinx - 1)))
        num = Asc(byte1)
    End Sub
    ''' <summary>
    ''' Reads the next chunk of up to bufsize+bufovfl bytes at filepoint and appends it to inbuf.
    ''' bufmax is set bufsize bytes past what inbuf already held, leaving bufovfl bytes as
    ''' lookahead, and the last chunk is readable in full. Example: with 5000 bytes left, the first
    ''' call reads 1100 and sets bufmax to 1000; once getnum_sub keeps the 100 lookahead bytes, the
    ''' next call sets bufmax to 1100.
    ''' </summary>
    Private Sub getrec_sub()
        If fileleng > bufsize + bufovfl Then
            bufleng = bufsize + bufovfl
            bufmax = bufsize + Len(inbuf)
            fileleng = fileleng - bufleng
        Else
            bufleng = fileleng
            bufmax = fileleng + Len(inbuf)
            fileleng = 0
        End If
        nextbuf = New String(CChar(hexnul), bufleng)
        FileGet(1, nextbuf, filepoint)
        inbuf = inbuf + nextbuf
        ' Nine spaces of padding, so fixed-length Substring reads near the end of the data do not
        ' fall short.
        inbuf = inbuf + "         "
        filepoint = filepoint + bufleng
        Form1.DefInstance.gauge1.Refresh()
    End Sub

    ''' <summary>
    ''' FileClose with no arguments closes every file opened with FileOpen, including file number 1.
    ''' </summary>
    Private Sub vertaal_einde_sub()
        FileClose()
    End Sub

    ''' <summary>
    ''' Each err sub sets p_rc and p_msg, closes the files and ends the parse with an exception,
    ''' which trait_midi catches.
    ''' </summary>
    Private Sub err1_sub()
        ' midipointsav is shown in hex: the file offset where the failing event began.
        p_msg = "*** Midifile corrupt, unexpected EOF." & Environment.NewLine & "    Events processed until loc hex: " & midipointsav.ToString("X")
        p_rc = 1
        vertaal_einde_sub()
        Throw New IO.InvalidDataException(p_msg)
    End Sub
    ''' <summary>
    ''' Raised when a delta time reaches a fourth byte that has its top bit set.
    ''' </summary>
    Private Sub err2_sub()
        p_msg = "Midifile corrupt, deltatime invalid format." & Environment.NewLine & "    Events processed until loc hex: " & midipointsav.ToString("X")
        p_rc = 2
        vertaal_einde_sub()
        Throw New IO.InvalidDataException(p_msg)
    End Sub
    ''' <summary>
    ''' Raised when a data byte arrives where a status byte is needed and the previous status is not
    ''' a channel status.
    ''' </summary>
    Private Sub err3_sub()
        p_msg = "Midifile corrupt, running status error. " & Environment.NewLine & "    Events processed until loc hex: " & midipointsav.ToString("X")
        p_rc = 3
        vertaal_einde_sub()
        Throw New IO.InvalidDataException(p_msg)
    End Sub
    Private Sub err5_sub()
        p_msg = "Midifile corrupt: header MThd not in file."
        p_rc = 5
        vertaal_einde_sub()
        Throw New IO.InvalidDataException(p_msg)
    End Sub
    Private Sub err6_sub()
        p_msg = "Midifile corrupt, header MTrk not in file."
        p_rc = 6
        vertaal_einde_sub()
        Throw New IO.InvalidDataException(p_msg)
    End Sub
    ''' <summary>
    ''' Raised when tempoinx reaches tempotabsize before a new tempo entry is stored.
    ''' </summary>
    Private Sub err7_sub()
        p_msg = "More than 999 tempochanges. cannot continue processinf."
        p_rc = 7
        vertaal_einde_sub()
        Throw New IO.InvalidDataException(p_msg)
    End Sub
    ''' <summary>
    ''' A note ends only when its last open note-on is released and the channel's sustain pedal is
    ''' up. Otherwise notestart stays set until pedaaloff_sub ends it. A note-off with no open
    ''' note-on on its key is ignored.
    ''' </summary>
    Private Sub noteoff_sub()
        If noterep(chan, Note) = 0 Then
            Exit Sub
        End If
        ' Overlapping note-ons on one key need as many note-offs before the note ends.
        noterep(chan, Note) = noterep(chan, Note) - 1
        If noterep(chan, Note) > 0 Then
            Exit Sub
        End If
        If swpedaal(chan) = 1 Then
            Exit Sub
        End If
        noteend = deltatotaal
        klanknote_sub()
    End Sub
    ''' <summary>
    ''' Only the first of overlapping note-ons on a key sets the start tick and velocity; later ones
    ''' only raise noterep. Because a note held by the pedal keeps its notestart, striking the key
    ''' again under the pedal continues the same note.
    ''' </summary>
    Private Sub noteon_sub()
        If notestart(chan, Note) = -1 Then
            notestart(chan, Note) = deltatotaal
            notevel(chan, Note) = vel
        Else
            ' do nothing; 1e waarde telt
        End If
        noterep(chan, Note) = noterep(chan, Note) + 1
    End Sub
    ''' <summary>
    ''' Writes the NOTE and NOOF records for key Note on chan, ending at tick noteend, then clears
    ''' the key. Example: a note starts at tick 0, and at tick 960 (1000 ms) the tempo becomes 2 ms
    ''' per tick, so notevoor is 1000 and notestart is 960. An end at tick 1060 then gives xend =
    ''' 100*2+1000 = 1200 and xbeg = 0+1000-1000 = 0.
    ''' </summary>
    Private Sub klanknote_sub()
        xbeg = (notestart(chan, Note) - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = xbeg - notevoor(chan, Note)
        ' CLng rounds to whole ms (halves go to the even value), and \ 1 keeps the result whole.
        xbeg = CLng(xbeg) \ 1
        xend = (noteend - nbasedelta) * milsecpertick
        xend = xend + nbasemilsec
        xend = CLng(xend) \ 1
        vel = notevel(chan, Note)
        ' Example: key 60 gives "C", and octave 60\12-2 = 3, so "C3"; key 12 gives "C-1". The
        ' Substring removes the leading space put before the number.
        int1 = Note Mod 12
        int2 = Note \ 12 - 2
        byte1 = nootnaam(int1)
        byte2 = " " & CStr(int2)
        int3 = Len(byte2)
        byte2 = byte2.Substring(1, Math.Min(int3 - 1, byte2.Length - 1))
        nootchar = byte1 + byte2
        writenote_sub()
        writenoof_sub()
        nootchar = ""
        notestart(chan, Note) = -1
        noterep(chan, Note) = 0
        notevoor(chan, Note) = 0
        If xend > boekleng Then
            boekleng = xend
        End If
        ' deltamax keeps the largest tick at which a note ended.
        If deltatotaal > deltamax Then
            deltamax = deltatotaal
        End If
    End Sub
    ''' <summary>
    ''' NOOF record: ms and tick of the current event, then channel and key.
    ''' </summary>
    Private Sub writenoof_sub()
        recout = ("NOOF")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = chan
        coord2scr_sub()
        coord = Note
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' NOTE record: start ms, the current tick (where the note ends), channel, key, duration in ms
    ''' and velocity, then the note name when one is set.
    ''' </summary>
    Private Sub writenote_sub()
        recout = ("NOTE")
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = chan
        coord2scr_sub()
        coord = Note
        coord2scr_sub()
        coord = xend - xbeg
        coord2scr_sub()
        coord = vel
        coord2scr_sub()
        If nootchar <> "" Then
            recout = recout & " " & nootchar
        End If
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Appends coord as a zero-padded 7-digit field. Adding 10000000 forces leading zeros, Str puts
    ''' a space before a positive value, and Substring(2, 7) drops that space and the leading 1.
    ''' Example: 1234 gives " 10001234", then "0001234"; this holds for whole values from 0 to
    ''' 9999999.
    ''' </summary>
    Private Sub coord2scr7_sub()
        hcoord = coord + 10000000
        pos6 = Str(hcoord)
        pos6 = pos6.Substring(2, Math.Min(7, pos6.Length - 2))
        recout = recout + " " + pos6
    End Sub
    ''' <summary>
    ''' Same method with 6 digits, for whole values from 0 to 999999; used for tick counts.
    ''' </summary>
    Private Sub coord2scr6_sub()
        hcoord = coord + 1000000
        pos6 = Str(hcoord)
        pos6 = pos6.Substring(2, Math.Min(6, pos6.Length - 2))
        recout = recout + " " + pos6
    End Sub
    ''' <summary>
    ''' Same method with 5 digits, for whole values from 0 to 99999; used for channel, key and data
    ''' values.
    ''' </summary>
    Private Sub coord2scr_sub()
        hcoord = coord + 100000
        pos6 = Str(hcoord)
        pos6 = pos6.Substring(2, Math.Min(5, pos6.Length - 2))
        recout = recout + " " + pos6
    End Sub
    ''' <summary>
    ''' Polyphonic key pressure record: ms, tick, channel, key and pressure.
    ''' </summary>
    Private Sub writekaft_sub()
        recout = ("KAFT")
        ' Current tick converted to ms from the last tempo base and rounded; every write sub below
        ' repeats this step.
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = chan
        coord2scr_sub()
        coord = Note
        coord2scr_sub()
        coord = kaft
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Decodes the first compcnt characters of compfield as a big-endian unsigned number into
    ''' compresult, starting from the last character with weight 1 and multiplying the weight by 256
    ''' at each step. Example: 0, 0, 1, 224 gives 1*256+224 = 480.
    ''' </summary>
    Private Sub compword_sub()
        single1 = 1
        int1 = compcnt  ' digit
        compresult = 0
        For i = 1 To compcnt
            byte1 = compfield.Substring(int1 - 1, Math.Min(1, compfield.Length - (int1 - 1)))
            single2 = Asc(byte1)
            single2 = single2 * single1
            compresult = compresult + single2
            single1 = single1 * 256
            int1 = int1 - 1
        Next
    End Sub
    ''' <summary>
    ''' On pedal release, ends at the current tick every key on chan that has no open note-on but
    ''' still has a start, that is, the notes the pedal kept sounding.
    ''' </summary>
    Private Sub pedaaloff_sub()
        noteend = deltatotaal
        For i = 0 To 127
            If (noterep(chan, i) = 0) And (notestart(chan, i) <> -1) Then
                Note = i
                klanknote_sub()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Control change record: ms, tick, channel, controller number and value.
    ''' </summary>
    Private Sub writeconc_sub()
        recout = ("CONC")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = chan
        coord2scr_sub()
        coord = contnr
        coord2scr_sub()
        coord = contval
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Program change record: ms, tick, channel and program number.
    ''' </summary>
    Private Sub writeprgc_sub()
        recout = ("PRGC")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = chan
        coord2scr_sub()
        coord = patch
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Channel pressure record: ms, tick, channel and pressure.
    ''' </summary>
    Private Sub writecaft_sub()
        recout = ("CAFT")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = chan
        coord2scr_sub()
        coord = caft
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Pitch bend record: ms, tick, channel and the 14-bit value (0 to 16383, centre 8192).
    ''' </summary>
    Private Sub writepben_sub()
        recout = ("PBEN")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = chan
        coord2scr_sub()
        coord = pben
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' MIDI time code quarter-frame record: ms, tick and the data byte.
    ''' </summary>
    Private Sub writemqtr_sub()
        recout = ("MQTR")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = mqtr
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Song position record: ms, tick and the 14-bit value.
    ''' </summary>
    Private Sub writesngp_sub()
        recout = ("SNGP")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = sngp
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Song select record: ms, tick and song number.
    ''' </summary>
    Private Sub writesngs_sub()
        recout = ("SNGS")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = sngs
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Bare record named by textfld, with only ms and tick.
    ''' </summary>
    Private Sub writereal_sub()
        recout = textfld
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Sequence number record: ms, tick and the number.
    ''' </summary>
    Private Sub writeseqn_sub()
        recout = ("SEQN")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = seqn
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Tempo record with microseconds per quarter in a 7-digit field; it is written for each tempo
    ''' event that is read, also when p_tempo forces the timing.
    ''' </summary>
    Private Sub writetemp_sub()
        recout = ("TEMP")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = temponew
        coord2scr7_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Time signature record: ms, tick, numerator, denominator, metronome clocks and 32nds per
    ''' quarter.
    ''' </summary>
    Private Sub writetime_sub()
        recout = ("TIME")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = maattel
        coord2scr_sub()
        coord = maatnoem
        coord2scr_sub()
        coord = metronticks
        coord2scr_sub()
        coord = aant32per4e
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Key signature record with the two bytes as read, so a flat count, stored as a negative byte,
    ''' appears as a value above 127 (one flat gives 255).
    ''' </summary>
    Private Sub writekeys_sub()
        recout = ("KEYS")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = keysrt
        coord2scr_sub()
        coord = minmaj
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' SMPTE offset record: ms, tick, then hours, minutes, seconds, frames and fractional frames.
    ''' </summary>
    Private Sub writesmpt_sub()
        recout = ("SMPT")
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        coord = hr
        coord2scr_sub()
        coord = mn
        coord2scr_sub()
        coord = se
        coord2scr_sub()
        coord = fr
        coord2scr_sub()
        coord = ff
        coord2scr_sub()
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub
    ''' <summary>
    ''' Text record named by meta type 1 to 7, then ms, tick and the raw text. The text may contain
    ''' spaces, so it runs to the end of the record.
    ''' </summary>
    Private Sub writetext_sub()
        Select Case typ
            Case 1
                recout = ("TEXT")
            Case 2
                recout = ("AUTH")
            Case 3
                recout = ("TNAM")
            Case 4
                recout = ("INST")
            Case 5
                recout = ("LYRC")
            Case 6
                recout = ("MARK")
            Case 7
                recout = ("CUEP")
        End Select
        xbeg = (deltatotaal - nbasedelta) * milsecpertick
        xbeg = xbeg + nbasemilsec
        xbeg = CLng(xbeg) \ 1
        coord = xbeg
        coord2scr7_sub()
        coord = deltatotaal
        coord2scr6_sub()
        recout = recout + " " + textfld
        Form1.DefInstance.Liste_tran.Items.Add(recout)
    End Sub

End Module
