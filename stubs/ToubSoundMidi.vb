' Stand-in for the Toub.Sound.Midi library, which no package registry serves. It holds only the
' members SyleLin calls. MidiSequence.Save writes a real Standard MIDI File through NAudio.Midi;
' MidiPlayer is the sound device and plays nothing.
Namespace Toub.Sound.Midi

    Public Enum GeneralMidiInstruments As Byte
        AcousticGrandPiano = 0
    End Enum

    Public Enum GeneralMidiPercussion As Byte
        SideStick = 37
    End Enum

    Public MustInherit Class MidiEvent
        Public DeltaTime As Long
        Protected Sub New(ByVal deltaTime As Long)
            Me.DeltaTime = deltaTime
        End Sub
        Friend MustOverride Function ToNAudio(ByVal absoluteTime As Long) As NAudio.Midi.MidiEvent
    End Class

    Public Class NoteOn
        Inherits MidiEvent
        Public Channel As Byte, Note As Byte, Velocity As Byte
        Public Sub New(ByVal deltaTime As Long, ByVal channel As Byte, ByVal note As Byte, ByVal velocity As Byte)
            MyBase.New(deltaTime)
            Me.Channel = channel : Me.Note = note : Me.Velocity = velocity
        End Sub
        ''' <summary>A percussion note goes to channel 9 (MIDI channel 10).</summary>
        Public Sub New(ByVal deltaTime As Long, ByVal percussion As GeneralMidiPercussion, ByVal velocity As Byte)
            Me.New(deltaTime, 9, CByte(percussion), velocity)
        End Sub
        Friend Overrides Function ToNAudio(ByVal absoluteTime As Long) As NAudio.Midi.MidiEvent
            Return New NAudio.Midi.NoteEvent(absoluteTime, Channel + 1, NAudio.Midi.MidiCommandCode.NoteOn, Note, Velocity)
        End Function
    End Class

    Public Class NoteOff
        Inherits MidiEvent
        Public Channel As Byte, Note As Byte, Velocity As Byte
        Public Sub New(ByVal deltaTime As Long, ByVal channel As Byte, ByVal note As Byte, ByVal velocity As Byte)
            MyBase.New(deltaTime)
            Me.Channel = channel : Me.Note = note : Me.Velocity = velocity
        End Sub
        Public Sub New(ByVal deltaTime As Long, ByVal percussion As GeneralMidiPercussion, ByVal velocity As Byte)
            Me.New(deltaTime, 9, CByte(percussion), velocity)
        End Sub
        Friend Overrides Function ToNAudio(ByVal absoluteTime As Long) As NAudio.Midi.MidiEvent
            Return New NAudio.Midi.NoteEvent(absoluteTime, Channel + 1, NAudio.Midi.MidiCommandCode.NoteOff, Note, Velocity)
        End Function
    End Class

    Public Class ProgramChange
        Inherits MidiEvent
        Public Channel As Byte, Program As GeneralMidiInstruments
        Public Sub New(ByVal deltaTime As Long, ByVal channel As Byte, ByVal program As GeneralMidiInstruments)
            MyBase.New(deltaTime)
            Me.Channel = channel : Me.Program = program
        End Sub
        Friend Overrides Function ToNAudio(ByVal absoluteTime As Long) As NAudio.Midi.MidiEvent
            Return New NAudio.Midi.PatchChangeEvent(absoluteTime, Channel + 1, Program)
        End Function
    End Class

    Public Class EndOfTrack
        Inherits MidiEvent
        Public Sub New(ByVal deltaTime As Long)
            MyBase.New(deltaTime)
        End Sub
        Friend Overrides Function ToNAudio(ByVal absoluteTime As Long) As NAudio.Midi.MidiEvent
            Return New NAudio.Midi.MetaEvent(NAudio.Midi.MetaEventType.EndTrack, 0, absoluteTime)
        End Function
    End Class

    Public Class MidiTrack
        Public ReadOnly Events As New List(Of MidiEvent)
    End Class

    Public Class MidiSequence
        Public ReadOnly Format As Integer
        Public ReadOnly Division As Integer
        Public ReadOnly Tracks As New List(Of MidiTrack)
        Public Sub New(ByVal format As Integer, ByVal division As Integer)
            Me.Format = format : Me.Division = division
        End Sub
        Public Function AddTrack() As MidiTrack
            Dim t As New MidiTrack
            Tracks.Add(t)
            Return t
        End Function
        ''' <summary>Writes the tracks as a Standard MIDI File; delta times become absolute times.</summary>
        Public Sub Save(ByVal path As String)
            Dim collection As New NAudio.Midi.MidiEventCollection(Format, Division)
            For Each t As MidiTrack In Tracks
                Dim events As IList(Of NAudio.Midi.MidiEvent) = collection.AddTrack()
                Dim time As Long = 0
                Dim ended As Boolean = False
                For Each ev As MidiEvent In t.Events
                    time += ev.DeltaTime
                    events.Add(ev.ToNAudio(time))
                    If TypeOf ev Is EndOfTrack Then ended = True : Exit For
                Next
                If Not ended Then events.Add(New EndOfTrack(0).ToNAudio(time))
            Next
            NAudio.Midi.MidiFile.Export(path, collection)
        End Sub
    End Class

    ''' <summary>The MIDI output device: a stand-in that plays nothing.</summary>
    Public NotInheritable Class MidiPlayer
        Private Sub New()
        End Sub
        ''' <summary>
        ''' In this stub OpenMidi and CloseMidi are empty and both Play overloads drop their
        ''' argument. No MIDI output device is opened, and no event or sequence is sounded or timed,
        ''' unlike the library's player.
        ''' </summary>
        Public Shared Sub OpenMidi()
        End Sub
        Public Shared Sub CloseMidi()
        End Sub
        Public Shared Sub Play(ByVal ev As MidiEvent)
        End Sub
        Public Shared Sub Play(ByVal sequence As MidiSequence)
        End Sub
    End Class

End Namespace
