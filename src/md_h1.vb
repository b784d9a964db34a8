' Plays sound files through DirectX AudioVideoPlayback and single MIDI notes through the Toub MIDI
' player. Only one sound file player exists at a time, and the Boolean flag records whether it
' still has to be disposed. Initialisieren must open MIDI before any note is played.
' Play_Midi_Note starts a note and the form timer, and the timer's tick ends that note.
Option Strict Off
Option Explicit On

Module md_h1
    Private Abspieler As Microsoft.DirectX.AudioVideoPlayback.Audio
    Private Abspieler_Exists As Boolean = False
    Public Sub Sounddatei_Abspielen(ByVal Pfad As String)
        ' Stopping and disposing first means a new file never plays over an old one.
        Sounddatei_Anhalten()
        Abspieler = New Microsoft.DirectX.AudioVideoPlayback.Audio(Pfad, True)
        Abspieler_Exists = True
    End Sub
    Public Sub Sounddatei_Anhalten()
        If Abspieler_Exists = True Then
            If Abspieler.State = Microsoft.DirectX.AudioVideoPlayback.StateFlags.Running Then
                Abspieler.Stop()
            End If
            Abspieler.Dispose()
            Abspieler_Exists = False
        End If
    End Sub
    Public Function Sounddatei_positio_Prozent() As Integer
        If Abspieler_Exists = True Then
            ' The position is scaled to a percentage: Duration 200 and CurrentPosition 50 give 100
            ' / 200 * 50 = 25.
            Return 100 / Abspieler.Duration * Abspieler.CurrentPosition
        Else
            Return 0
        End If
    End Function

#Region "MIDI"
    ''' <summary>
    ''' The value 0 means that no single note is sounding.
    ''' </summary>
    Private single_note_letztenote As Byte = 0
    Private Lautstärke As Byte = 127
    Public WithEvents tmr_single_note As New System.Windows.Forms.Timer

    Public Sub Initialisieren()
        Try : Toub.Sound.Midi.MidiPlayer.OpenMidi() : Catch ex As Exception
            ' If MIDI cannot be opened, End terminates the whole application after the message.
            MsgBox(md_language.Übersetzen(323), MsgBoxStyle.Critical) : End
        End Try
    End Sub
    Public Sub Deinitialisieren()
        Toub.Sound.Midi.MidiPlayer.CloseMidi()
    End Sub
    ''' <summary>
    ''' The result is 60 + 12 * Oktave plus the major-scale step for Tonnr 1 to 7. Vorzeichen 1
    ''' raises it by a semitone and 2 lowers it. Oktave 1, Tonnr 5 and Vorzeichen 1 give 72 + 7 + 1
    ''' = 80.
    ''' </summary>
    Public Function Get_MIDI_Tonhöhe(ByVal Oktave As Integer, ByVal Tonnr As Integer, ByVal Vorzeichen As Integer) As Byte

        Dim Tonhöhe As Byte = 60 + (Oktave * 12)

        Dim Tonhöhen_Summand As Integer
        If Tonnr = 1 Then Tonhöhen_Summand = 0
        If Tonnr = 2 Then Tonhöhen_Summand = 2
        If Tonnr = 3 Then Tonhöhen_Summand = 4
        If Tonnr = 4 Then Tonhöhen_Summand = 5
        If Tonnr = 5 Then Tonhöhen_Summand = 7
        If Tonnr = 6 Then Tonhöhen_Summand = 9
        If Tonnr = 7 Then Tonhöhen_Summand = 11
        If Vorzeichen = 1 Then Tonhöhen_Summand += 1
        If Vorzeichen = 2 Then Tonhöhen_Summand -= 1

        Tonhöhe += Tonhöhen_Summand

        Return Tonhöhe

    End Function
    ''' <summary>
    ''' Dauer_Ticks is the Forms timer interval in milliseconds. The earlier note is ended before
    ''' the new one starts, so only one note sounds.
    ''' </summary>
    Public Sub Play_Midi_Note(ByVal Tonhöhe As Byte, Optional ByVal Dauer_Ticks As Integer = 1000)

        tmr_single_note.Interval = Dauer_Ticks
        tmr_single_note.Enabled = True
        tmr_single_note.Start()

        On Error GoTo Fehlerbehandlung

        If single_note_letztenote > 0 Then
            Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, single_note_letztenote, Lautstärke))
        End If
        single_note_letztenote = (Tonhöhe)
        Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOn(0, 0, Tonhöhe, Lautstärke))

        Exit Sub
' If a MIDI call fails, the timer is stopped so no tick follows.
Fehlerbehandlung:
        tmr_single_note.Enabled = False
        tmr_single_note.Stop()

    End Sub
    ''' <summary>
    ''' The tick ends the note and stops the timer, so each note gets exactly one tick.
    ''' </summary>
    Private Sub tmr_single_note_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr_single_note.Tick

        If single_note_letztenote > 0 Then
            Toub.Sound.Midi.MidiPlayer.Play(New Toub.Sound.Midi.NoteOff(0, 0, single_note_letztenote, Lautstärke))
        End If
        single_note_letztenote = 0
        tmr_single_note.Stop()

    End Sub
#End Region

End Module
