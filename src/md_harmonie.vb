''' <summary>
''' Builds the tones of scales, chords and harmonic functions as arrays of Ton_Info and moves them
''' into other keys. Skalen_Töne, Akkord_Töne and Funktions_Töne each pick a hard-coded table of
''' scale degrees and accidentals by comparing a name string. Each reports an unknown name with a
''' MsgBox and then, when Tonart is non-zero, passes every entry through Transponieren.
''' Transponieren steps the degree down by a fixed count per key and keeps the first accidental
''' whose pitch difference, computed with md_h1.Get_MIDI_Tonhöhe, equals that key's semitone offset.
''' A one-element array is the shared result for an unknown name or a failed transposition.
''' </summary>
Module md_harmonie

    ''' <summary>
    ''' Describes one tone by its degree in the major scale of the current key, not by absolute
    ''' pitch. Because it is a Structure, assigning it or passing it ByVal copies it, and
    ''' Transponieren relies on that when it edits its copy of Quellton. A fresh array element has
    ''' every field zero or False, so an untouched entry reads as degree 0 with no accidental at
    ''' Oktave 0. Funktions_Töne fills Besonderheit with the interval a tone plays in the chord (1,
    ''' 3, 5, 7, 9, or 4, 6, 8 for added or replacing tones), while Skalen_Töne and Akkord_Töne
    ''' leave it at 0.
    ''' </summary>
    Public Structure Ton_Info
        ''' <summary>
        ''' The tables in this module use only 1 to 7, and stepping down in the transposition
        ''' functions wraps 0 back to 7. The value -1 is written only by the transposition functions
        ''' when no accidental reproduces the required interval, and all three table functions then
        ''' discard the whole array.
        ''' </summary>
        Public TonNr As Integer  ' Tonnummer in der Skala: 1 bis 7 ; -1=Ton nicht vorhanden
        ''' <summary>
        ''' The tables here store 1 and 2, and the transposition functions write only 0, 1 or 2,
        ''' keeping the first of these that fits. The pitch each value produces comes from
        ''' md_h1.Get_MIDI_Tonhöhe, which receives the value unchanged as its third argument.
        ''' </summary>
        Public Vorzeichen As Integer ' -1 = b, 0 = kein Vorzeichen, 1 = kreuz 
        ''' <summary>
        ''' The tables never set this, so the closing octave tone of a scale carries the same Oktave
        ''' 0 as its first tone. Transponieren_Oktave lowers it by one for every wrap from degree 1
        ''' to 7, while Transponieren resets it to 0 in its result.
        ''' </summary>
        Public Oktave As Integer  ' Oktave des Tons. 0 = Stammton. 1 = Eine Oktave höher, -1 = Eine Oktave tiefer usw.

        ' Spezielle Angaben zum Ton:
        Public Besonderheit As Integer   ' Besondere Angaben: Z.B. Der fünfte Ton eines Drei- oder Vierklangs
        ''' <summary>
        ''' Transponieren and Transponieren_Oktave carry this over from the source tone unchanged,
        ''' because they start from a copy of it.
        ''' </summary>
        Public Belegt As Boolean  ' Ist der Ton bereits einem Akkord zugeteilt worden ?
        ''' <summary>
        ''' Like Belegt, this is copied through transposition unchanged, since only TonNr,
        ''' Vorzeichen and Oktave are recomputed.
        ''' </summary>
        Public Dauer As Integer
    End Structure

    ' Tonleitern berechnen 
    Public Function Skalen_Töne(ByVal Skalabezeichnung As String, ByVal Tonart As Integer) As Ton_Info()
        ' Starts as one zeroed element. If no branch below matches, this single element survives,
        ' and Length = 1 becomes the signal for an unknown scale that is checked after the
        ' branches. Every implemented scale therefore needs more than one entry.
        Dim Skalainfo(0) As Ton_Info

        ' Scale names are compared with the translated labels returned by Übersetzen. The caller
        ' must pass the label exactly as it appears in the current translation, including case,
        ' and the first matching branch wins. Degrees are always counted in the major scale of the
        ' key, so the modes and minor scales below differ only in the degree they start on and in
        ' the entries that carry a Vorzeichen.
        If Skalabezeichnung = Übersetzen(39) Then
            ' Dur:
            ReDim Skalainfo(7)
            ' Eight entries: seven degrees plus the starting degree again as the closing tone. The
            ' closing tone is told apart only by its position in the array, because its Oktave
            ' stays 0 like all the others.
            Skalainfo(0).TonNr = 1
            Skalainfo(1).TonNr = 2
            Skalainfo(2).TonNr = 3
            Skalainfo(3).TonNr = 4
            Skalainfo(4).TonNr = 5
            Skalainfo(5).TonNr = 6
            Skalainfo(6).TonNr = 7
            Skalainfo(7).TonNr = 1

        ElseIf Skalabezeichnung = Übersetzen(35) Then
            ' Natürlich Moll (Äolisch):
            ReDim Skalainfo(7)
            ' Minor starts on degree 6 of the key's major scale and climbs through 7, 1, 2 and so
            ' on back to 6. The minor tables in Funktions_Töne use the same relative numbering,
            ' with the minor tonic on degree 6.
            Skalainfo(0).TonNr = 6
            Skalainfo(1).TonNr = 7
            Skalainfo(2).TonNr = 1
            Skalainfo(3).TonNr = 2
            Skalainfo(4).TonNr = 3
            Skalainfo(5).TonNr = 4
            Skalainfo(6).TonNr = 5
            Skalainfo(7).TonNr = 6

        ElseIf Skalabezeichnung = Übersetzen(36) Then
            ' Harmonisch Moll:
            ReDim Skalainfo(7)
            Skalainfo(0).TonNr = 6
            Skalainfo(1).TonNr = 7
            Skalainfo(2).TonNr = 1
            Skalainfo(3).TonNr = 2
            Skalainfo(4).TonNr = 3
            Skalainfo(5).TonNr = 4
            Skalainfo(6).TonNr = 5
            ' Only the seventh step, degree 5, gets Vorzeichen 1. Every other entry is identical
            ' to the natural minor branch above.
            Skalainfo(6).Vorzeichen = 1
            Skalainfo(7).TonNr = 6

        ElseIf Skalabezeichnung = Übersetzen(37) Then
            ' Melodisch Moll:
            ReDim Skalainfo(7)
            Skalainfo(0).TonNr = 6
            Skalainfo(1).TonNr = 7
            Skalainfo(2).TonNr = 1
            Skalainfo(3).TonNr = 2
            Skalainfo(4).TonNr = 3
            Skalainfo(5).TonNr = 4
            ' Both the sixth step (degree 4) and the seventh step (degree 5) get Vorzeichen 1.
            ' Only this one ascending form is stored.
            Skalainfo(5).Vorzeichen = 1
            Skalainfo(6).TonNr = 5
            Skalainfo(6).Vorzeichen = 1
            Skalainfo(7).TonNr = 6

        ElseIf Skalabezeichnung = Übersetzen(23) Then
            ' Ionisch :
            ReDim Skalainfo(7)
            ' Gives exactly the same eight degrees as the major branch, so either label yields the
            ' same array.
            Skalainfo(0).TonNr = 1
            Skalainfo(1).TonNr = 2
            Skalainfo(2).TonNr = 3
            Skalainfo(3).TonNr = 4
            Skalainfo(4).TonNr = 5
            Skalainfo(5).TonNr = 6
            Skalainfo(6).TonNr = 7
            Skalainfo(7).TonNr = 1

        ElseIf Skalabezeichnung = Übersetzen(24) Then
            ' Dorisch :
            ReDim Skalainfo(7)
            ' Each mode is the major scale rotated to begin on a different degree, here degree 2.
            ' None of the mode branches from here down to the one starting on degree 7 sets a
            ' Vorzeichen.
            Skalainfo(0).TonNr = 2
            Skalainfo(1).TonNr = 3
            Skalainfo(2).TonNr = 4
            Skalainfo(3).TonNr = 5
            Skalainfo(4).TonNr = 6
            Skalainfo(5).TonNr = 7
            Skalainfo(6).TonNr = 1
            Skalainfo(7).TonNr = 2

        ElseIf Skalabezeichnung = Übersetzen(25) Then
            ' Phrygisch :
            ReDim Skalainfo(7)
            Skalainfo(0).TonNr = 3
            Skalainfo(1).TonNr = 4
            Skalainfo(2).TonNr = 5
            Skalainfo(3).TonNr = 6
            Skalainfo(4).TonNr = 7
            Skalainfo(5).TonNr = 1
            Skalainfo(6).TonNr = 2
            Skalainfo(7).TonNr = 3

        ElseIf Skalabezeichnung = Übersetzen(26) Then
            ' Lydisch :
            ReDim Skalainfo(7)
            Skalainfo(0).TonNr = 4
            Skalainfo(1).TonNr = 5
            Skalainfo(2).TonNr = 6
            Skalainfo(3).TonNr = 7
            Skalainfo(4).TonNr = 1
            Skalainfo(5).TonNr = 2
            Skalainfo(6).TonNr = 3
            Skalainfo(7).TonNr = 4

        ElseIf Skalabezeichnung = Übersetzen(27) Then
            ' Mixolydisch :
            ReDim Skalainfo(7)
            Skalainfo(0).TonNr = 5
            Skalainfo(1).TonNr = 6
            Skalainfo(2).TonNr = 7
            Skalainfo(3).TonNr = 1
            Skalainfo(4).TonNr = 2
            Skalainfo(5).TonNr = 3
            Skalainfo(6).TonNr = 4
            Skalainfo(7).TonNr = 5

        ElseIf Skalabezeichnung = Übersetzen(28) Then
            ' Äolisch :
            ReDim Skalainfo(7)
            Skalainfo(0).TonNr = 6
            Skalainfo(1).TonNr = 7
            Skalainfo(2).TonNr = 1
            Skalainfo(3).TonNr = 2
            Skalainfo(4).TonNr = 3
            Skalainfo(5).TonNr = 4
            Skalainfo(6).TonNr = 5
            Skalainfo(7).TonNr = 6

        ElseIf Skalabezeichnung = Übersetzen(29) Then
            ' Lokrisch :
            ReDim Skalainfo(7)
            Skalainfo(0).TonNr = 7
            Skalainfo(1).TonNr = 1
            Skalainfo(2).TonNr = 2
            Skalainfo(3).TonNr = 3
            Skalainfo(4).TonNr = 4
            Skalainfo(5).TonNr = 5
            Skalainfo(6).TonNr = 6
            Skalainfo(7).TonNr = 7

        ElseIf Skalabezeichnung = Übersetzen(209) Then

            ' Ganzton Leiter II
            ReDim Skalainfo(7)
            Skalainfo(0).TonNr = 2
            Skalainfo(1).TonNr = 3
            Skalainfo(2).TonNr = 4
            Skalainfo(3).TonNr = 5
            ' Apart from this entry, the table is the same rotation starting on degree 2 as the
            ' mode branch. The fourth entry, degree 5, gets Vorzeichen 1.
            Skalainfo(3).Vorzeichen = 1
            Skalainfo(4).TonNr = 6
            Skalainfo(5).TonNr = 7
            Skalainfo(6).TonNr = 1
            Skalainfo(7).TonNr = 2

        ElseIf Skalabezeichnung = Übersetzen(210) Then

            ' Ganzton Leiter III
            ReDim Skalainfo(7)
            ' The closing entry is assigned before the others. The order does not matter, because
            ' each assignment writes its own index.
            Skalainfo(7).TonNr = 3
            Skalainfo(0).TonNr = 3
            Skalainfo(1).TonNr = 4
            Skalainfo(2).TonNr = 5
            ' This is the only altered tone in this branch: the third entry, degree 5, gets
            ' Vorzeichen 1.
            Skalainfo(2).Vorzeichen = 1
            Skalainfo(3).TonNr = 6
            Skalainfo(4).TonNr = 7
            Skalainfo(5).TonNr = 1
            Skalainfo(6).TonNr = 2

            ' Pentatonik Moll :
        ElseIf Skalabezeichnung = Übersetzen(206) Then

            ' Six entries: the five degrees 1, 2, 3, 5 and 6, plus degree 1 again to close.
            ' Callers therefore cannot assume eight entries per scale.
            ReDim Skalainfo(5)
            Skalainfo(0).TonNr = 1
            Skalainfo(1).TonNr = 2
            Skalainfo(2).TonNr = 3
            Skalainfo(3).TonNr = 5
            Skalainfo(4).TonNr = 6
            Skalainfo(5).TonNr = 1

            ' Harmonisch Moll :
        ElseIf Skalabezeichnung = Übersetzen(208) Then

            ' Seven entries, degree 1 to degree 1, with Vorzeichen 1 on degrees 4, 5 and 6 and the
            ' other degrees left plain.
            ReDim Skalainfo(6)
            Skalainfo(0).TonNr = 1
            Skalainfo(1).TonNr = 2
            Skalainfo(2).TonNr = 3
            Skalainfo(3).TonNr = 4
            Skalainfo(3).Vorzeichen = 1
            Skalainfo(4).TonNr = 5
            Skalainfo(4).Vorzeichen = 1
            Skalainfo(5).TonNr = 6
            Skalainfo(5).Vorzeichen = 1
            Skalainfo(6).TonNr = 1
            ' BLUES:
        ElseIf Skalabezeichnung = Übersetzen(207) Then

            ' Seven entries with Vorzeichen 2 on degree 3, on the first of the two degree 5
            ' entries and on degree 7. Degree 5 appears twice, once with 2 and once with 0, so
            ' callers must not treat degrees as unique within the array.
            ReDim Skalainfo(6)
            Skalainfo(0).TonNr = 1
            Skalainfo(1).TonNr = 3
            Skalainfo(1).Vorzeichen = 2
            Skalainfo(2).TonNr = 4
            Skalainfo(3).TonNr = 5
            Skalainfo(3).Vorzeichen = 2
            Skalainfo(4).TonNr = 5
            Skalainfo(5).TonNr = 7
            Skalainfo(5).Vorzeichen = 2
            Skalainfo(6).TonNr = 1

        End If

        ' Every branch above sizes at least six entries, so Length 1 can only come from the
        ' untouched initial Dim. The message joins a translated text with the requested name,
        ' execution then continues, and the placeholder element is still returned and transposed.
        If Skalainfo.Length = 1 Then
            MsgBox(Übersetzen(327) & Skalabezeichnung) ' Tonleiter nicht implementiert
        End If

        ' Transponieren:
        If Tonart <> 0 Then
            Dim i As Integer
            ' Each entry is transposed on its own. As soon as one comes back with TonNr -1, the
            ' whole array is replaced by a single zeroed element and the loop stops. The caller
            ' then gets the same Length 1 result as for an unknown scale, but no message is shown.
            For i = 0 To Skalainfo.Length - 1
                ' Transponieren returns Oktave 0 for every key except 0, so any octave information
                ' in the entries does not survive transposition.
                Skalainfo(i) = Transponieren(Skalainfo(i), Tonart)
                If Skalainfo(i).TonNr = -1 Then
                    ReDim Skalainfo(0)
                    Exit For
                End If
            Next
        End If
        ' For Tonart 0 the table comes back unchanged, with all degrees relative to the key's
        ' major scale.
        Return Skalainfo
    End Function

    '' Akkordtöne berechnen 
    Public Function Akkord_Töne(ByVal Akkord As String, ByVal Tonart As Integer) As Ton_Info()
        ' Uses the same one-element placeholder rule as Skalen_Töne. Chord suffixes here are
        ' literal strings compared exactly, not translated labels, and degrees are counted from
        ' the chord root as degree 1, so Tonart chooses the root. For example, "m7" with Tonart 0
        ' gives 1, then 3 with Vorzeichen 2, then 5, then 7 with Vorzeichen 2.
        Dim Akkordinfo(0) As Ton_Info

        ' The empty suffix is the plain major triad. With VB string equality, a Nothing suffix
        ' also matches this branch.
        If Akkord = "" Then
            ' Dur:
            ReDim Akkordinfo(2)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5


        ElseIf Akkord = "m" Then
            ' Moll:
            ReDim Akkordinfo(2)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            ' Minor is expressed as the major third with Vorzeichen 2. The same marker lowers the
            ' seventh in "7", the fifth in "b5", and both third and fifth in "dim".
            Akkordinfo(1).Vorzeichen = 2
            Akkordinfo(2).TonNr = 5
        ElseIf Akkord = "7" Then
            ' Dur Dominant: : C  E  G  B b
            ReDim Akkordinfo(3)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
            ' The dominant seventh is degree 7 with Vorzeichen 2, while "maj7" below keeps degree
            ' 7 plain. That single field is the only difference between the two four-tone chords.
            Akkordinfo(3).Vorzeichen = 2

        ElseIf Akkord = "m7" Then
            ' Moll Dominant
            ReDim Akkordinfo(3)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(1).Vorzeichen = 2
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
            Akkordinfo(3).Vorzeichen = 2


        ElseIf Akkord = "maj7" Then
            ' Dur Major Seventh:
            ReDim Akkordinfo(3)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7

        ElseIf Akkord = "sus4" Then
            ' Dur Suspended Fourth:
            ReDim Akkordinfo(2)
            Akkordinfo(0).TonNr = 1
            ' The fourth replaces the third, so the chord stays at three tones with degrees 1, 4
            ' and 5.
            Akkordinfo(1).TonNr = 4
            Akkordinfo(2).TonNr = 5


        ElseIf Akkord = "b5" Then
            ' Moll b5:
            ReDim Akkordinfo(2)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            ' "b5" lowers only the fifth, while "dim" below lowers both the third and the fifth.
            ' Both return three tones.
            Akkordinfo(2).Vorzeichen = 2

        ElseIf Akkord = "dim" Then
            ' Moll Diminished : C Eb Gb Bbb
            ReDim Akkordinfo(2)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(1).Vorzeichen = 2
            Akkordinfo(2).TonNr = 5
            Akkordinfo(2).Vorzeichen = 2

        ElseIf Akkord = "aug" Then
            ' Dur Augmented :
            ReDim Akkordinfo(2)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            ' Augmented is the only triad here that raises a tone. The fifth gets Vorzeichen 1
            ' instead of the 2 used for lowering.
            Akkordinfo(2).Vorzeichen = 1

        ElseIf Akkord = "m6" Then
            ' Moll Sixth:
            ReDim Akkordinfo(3)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(1).Vorzeichen = 2
            Akkordinfo(2).TonNr = 5
            ' The sixth is added on top of the full minor triad rather than replacing a tone,
            ' giving four entries.
            Akkordinfo(3).TonNr = 6
        ElseIf Akkord = "6" Then
            ' Dur Sixth:
            ReDim Akkordinfo(3)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 6

        ElseIf (Akkord = "7sus4") Then
            ' Dur Dominant Seventh Suspended 4th: C  F    G  B b
            ReDim Akkordinfo(3)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 4
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
            ' Suspended fourth as in "sus4", plus degree 7 with Vorzeichen 2 as in "7".
            Akkordinfo(3).Vorzeichen = 2

        ElseIf Akkord = "m79" Then
            ' Moll Minor Ninth:
            ReDim Akkordinfo(4)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(1).Vorzeichen = 2
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
            Akkordinfo(3).Vorzeichen = 2
            ' Ninths are stored as degree 2 with no octave offset, so in the returned array a
            ' ninth looks the same as a second. The same holds for the sixth used as the
            ' thirteenth in "maj713", "713" and "7b13".
            Akkordinfo(4).TonNr = 2
        ElseIf Akkord = "maj79" Then
            ' Dur Major Ninth:
            ReDim Akkordinfo(4)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
            Akkordinfo(4).TonNr = 2

        ElseIf (Akkord = "maj713") Then
            ' Dur Major Thirteen: : C E  G B D A
            ReDim Akkordinfo(4)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
            ' Five entries: the major seventh chord plus degree 6 as its highest extension, with
            ' no ninth entry.
            Akkordinfo(4).TonNr = 6

        ElseIf Akkord = "maj7#5" Then
            ' Dur Major Seventh Raised 5: C  E  G# B
            ReDim Akkordinfo(3)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            ' The raised fifth (Vorzeichen 1) is combined with a plain degree 7, in contrast to
            ' "aug7" below, which lowers degree 7 with Vorzeichen 2.
            Akkordinfo(2).Vorzeichen = 1
            Akkordinfo(3).TonNr = 7

        ElseIf (Akkord = "maj7#59") Then
            ' Dur Major Seventh Raised 5th Ninth: C  E  G# B D
            ReDim Akkordinfo(4)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(2).Vorzeichen = 1
            Akkordinfo(3).TonNr = 7
            Akkordinfo(4).TonNr = 2

        ElseIf Akkord = "m maj7" Then
            ' Moll Minor Major Seventh: C Eb G B
            ReDim Akkordinfo(3)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            ' Minor third with a plain major seventh. "m maj79" below adds degree 2 as a fifth
            ' entry.
            Akkordinfo(1).Vorzeichen = 2
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
        ElseIf Akkord = "m maj79" Then
            ' Moll Minor Major Ninth: : C Eb G B D

            ReDim Akkordinfo(4)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(1).Vorzeichen = 2
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
            Akkordinfo(4).TonNr = 2

        ElseIf Akkord = "maj7b5" Then
            ' Dur Major Seventh Flat 5:
            ReDim Akkordinfo(3)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            ' Only the fifth is lowered here. Third and seventh stay plain, unlike in "m7b5".
            Akkordinfo(2).Vorzeichen = 2
            Akkordinfo(3).TonNr = 7


        ElseIf Akkord = "m7b5" Then
            ' Half Diminished (=Moll Seventh Flat 5): C Eb Gb Bb
            ReDim Akkordinfo(3)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            ' "m7b5" lowers third, fifth and seventh with Vorzeichen 2, so only the root is
            ' unaltered.
            Akkordinfo(1).Vorzeichen = 2
            Akkordinfo(2).TonNr = 5
            Akkordinfo(2).Vorzeichen = 2
            Akkordinfo(3).TonNr = 7
            Akkordinfo(3).Vorzeichen = 2

        ElseIf Akkord = "aug7" Then
            ' Dur Augumented Seventh: C E G# B
            ReDim Akkordinfo(3)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(2).Vorzeichen = 1
            Akkordinfo(3).TonNr = 7
            Akkordinfo(3).Vorzeichen = 2

        ElseIf Akkord = "69" Then
            ' Dur Six-Nine
            ReDim Akkordinfo(4)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 6
            ' Degree 6 and degree 2 are both added to the major triad, five entries in all. "m69"
            ' below differs only in the lowered third.
            Akkordinfo(4).TonNr = 2

        ElseIf Akkord = "m69" Then
            ' Moll Six-Nine
            ReDim Akkordinfo(4)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(1).Vorzeichen = 2
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 6
            Akkordinfo(4).TonNr = 2
        ElseIf Akkord = "79" Then
            ' Dur Doppel-Dominant 9 ->7
            ReDim Akkordinfo(4)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
            Akkordinfo(3).Vorzeichen = 2
            ' Dominant seventh (degree 7 with Vorzeichen 2) plus a plain degree 2, giving five
            ' entries.
            Akkordinfo(4).TonNr = 2

        ElseIf Akkord = "7b9" Then
            ' Dur Seventh Flat 9:
            ReDim Akkordinfo(4)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
            Akkordinfo(3).Vorzeichen = 2
            Akkordinfo(4).TonNr = 2
            ' Same five tones as "79", except the ninth also gets Vorzeichen 2.
            Akkordinfo(4).Vorzeichen = 2

        ElseIf Akkord = "713" Then
            ' Dur Dominant 13: : C E G B D# A
            ReDim Akkordinfo(4)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
            Akkordinfo(3).Vorzeichen = 2
            ' Dominant seventh plus a plain degree 6. "7b13" below differs only in giving that
            ' sixth Vorzeichen 2.
            Akkordinfo(4).TonNr = 6

        ElseIf Akkord = "7b13" Then
            ' Dur Seventh Flat 13: : C E G B Bb A
            ReDim Akkordinfo(4)
            Akkordinfo(0).TonNr = 1
            Akkordinfo(1).TonNr = 3
            Akkordinfo(2).TonNr = 5
            Akkordinfo(3).TonNr = 7
            Akkordinfo(3).Vorzeichen = 2
            Akkordinfo(4).TonNr = 6
            Akkordinfo(4).Vorzeichen = 2

        End If

        ' Every branch above sizes at least three entries, so Length 1 means the suffix matched
        ' none of them. The message shows the unmatched suffix after a translated text, and the
        ' placeholder is still returned.
        If Akkordinfo.Length = 1 Then
            MsgBox(Übersetzen(324) & Akkord) ' Akkord nicht implementiert
        End If

        ' Transponieren:
        If Tonart <> 0 Then
            Dim i As Integer
            ' Same rule as for scales: one untransposable tone replaces the whole chord with a
            ' single zeroed element, and no message is shown for it.
            For i = 0 To Akkordinfo.Length - 1
                Akkordinfo(i) = Transponieren(Akkordinfo(i), Tonart)
                If Akkordinfo(i).TonNr = -1 Then
                    ReDim Akkordinfo(0)
                    Exit For
                End If
            Next
        End If

        ' Degrees in the result are relative to the chord root, with Oktave 0 on every entry
        ' whenever a non-zero Tonart was applied.
        Return Akkordinfo
    End Function

    '' Funktionstöne berechnen 
    Public Function Funktions_Töne(ByVal Funktion As String, ByVal Zusätze As String, ByVal Tonart As Integer, ByVal Tonart_Moll As Boolean) As Ton_Info()
        ' Funktion Zusätze  TonArt
        ' Aufruf z.B. : Funktions_Töne("T",",,,5",0,false) -> Tonika, Dur, ganzer Dreiklang, orientierung '5' 
        Dim Funktionsinfo(0) As Ton_Info

        ' Teste ob es sich um eine Doppelfunktion handelt (Eine Funktion, welche eine Tonart ausdrückt
        ' im gegensatz zur eigentlichen Tonartbezeichnung):
        ' Z.B.  T(s), T(dP) etc.
        Dim Doppelfunktion As Boolean = False
        ' Any "x" anywhere in the name sets Doppelfunktion, but only the first character is
        ' removed, so the marker is expected in front: "xD" becomes "D". When the table lookup
        ' succeeds, the flag makes the function drop the root tone at the end.
        If InStr(Funktion, "x") > 0 Then
            Doppelfunktion = True
            Funktion = Mid(Funktion, 2, Len(Funktion) - 1)
        End If

        ' Teste, ob die Funktion eine implizite Tonart-Angabe besitzt:
        If InStr(Funktion, "(") > 0 Then
            ' Removes the first and the last character, expecting the whole name to be wrapped in
            ' parentheses, so "(dP)" becomes "dP". Because the "x" prefix is stripped first,
            ' "x(D)" ends up as "D" with both effects applied.
            Funktion = Mid(Funktion, 2, Len(Funktion) - 2)
            ' This overrides whatever the caller passed, so every parenthesised name is looked up
            ' in the Dur tables below.
            Tonart_Moll = False '  dP  ist nie Moll, d und (D) schon
        End If

        Zusätze.Replace("-", "")
        ' Split only on commas, and empty parts are kept. For example, ",4,6" yields "", "4" and
        ' "6", and rejoins to the same text, which is why a branch can test for a leading comma.
        Dim Zusatzinfo() As String = Zusätze.Split(","c)
        Dim i As Integer
        For i = 0 To Zusatzinfo.Length - 1
            ' A part containing "-" loses only its last character, so the dash has to end the
            ' part: "7-" becomes "7", while "4-6" would become "4-".
            If InStr(Zusatzinfo(i), "-") > 0 Then
                Zusatzinfo(i) = Left(Zusatzinfo(i), Len(Zusatzinfo(i)) - 1)
            End If
        Next
        ' Rejoining trims every part, so " 7, 9 " becomes "7,9" and can match the branch strings
        ' below. Those strings are compared with =, so the order of the parts and their exact text
        ' still matter.
        Zusätze = Zusätze_Zusammenfügen(Zusatzinfo)

        ' Dur tables number degrees in the major scale of the key, with the tonic on degree 1.
        ' TonNr is the scale degree and Besonderheit the interval within the chord. For example,
        ' the Dur subdominant is degree 4 labelled 1, degree 6 labelled 3 and degree 1 labelled 5.
        If Tonart_Moll = False Then  ' Dur
            If Funktion = "T" Then

                ' Each Funktion accepts its own list of Zusätze strings. An unlisted combination
                ' leaves the one-element placeholder in place and triggers the message after the
                ' branches. Names are case sensitive, so "T" and "t", or "Dp" and "dp", reach
                ' different tables.
                If Zusätze = "" Then
                    ' Dur Tonika :
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 1
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 3
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 5
                ElseIf Zusätze = "4" Then
                    ' Dur Tonika mit 4 (= Dur Subdominante Umkehrung) 
                    ReDim Funktionsinfo(2)
                    ' The fourth replaces the third and keeps Besonderheit 4, so callers can tell
                    ' it apart from a third.
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 1
                    Funktionsinfo(1).Besonderheit = 4
                    Funktionsinfo(1).TonNr = 4
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 5
                ElseIf Zusätze = "3" Then
                    ' Gives exactly the same three tones and labels as the empty Zusätze. Several
                    ' branches below also map different Zusätze strings to identical results.
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 1
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 3
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 5

                ElseIf Zusätze = "7>" Then
                    ' Dur Doppeldominante:
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 1
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 3
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 5
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 7
                    ' The seventh added here carries Vorzeichen 2, unlike the plain sevenths added
                    ' in the "S" and "D" tables.
                    Funktionsinfo(3).Vorzeichen = 2

                ElseIf Zusätze = "9" Then
                    ' Dur 9
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 1
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 3
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 5
                    Funktionsinfo(3).Besonderheit = 9
                    ' The ninth is stored as degree 2. Only Besonderheit 9 shows that it lies
                    ' above the octave.
                    Funktionsinfo(3).TonNr = 2

                ElseIf Zusätze = "8" Then
                    ' Dur 8
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 1
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 3
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 5
                    Funktionsinfo(3).Besonderheit = 8
                    ' Besonderheit 8 doubles the root: it has the same degree 1 as entry 0 and is
                    ' told apart only by this label.
                    Funktionsinfo(3).TonNr = 1

                End If
            ElseIf Funktion = "S" Then

                If Zusätze = "" Then
                    ' Dur Subdominante :
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    ' The subdominant root is degree 4, so its third and fifth wrap around the
                    ' scale to degrees 6 and 1.
                    Funktionsinfo(0).TonNr = 4
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 6
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 1

                ElseIf Zusätze = "5,6" Then
                    ' Dur Subdomiante mit 5,6
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 4
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 6
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 1
                    Funktionsinfo(3).Besonderheit = 6
                    ' Adds degree 2 labelled 6 on top of the full triad, giving four tones. The
                    ' plain "6" below instead replaces the fifth.
                    Funktionsinfo(3).TonNr = 2

                ElseIf Zusätze = "7" Then
                    ' Dur Subdom. mit 7
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 4
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 6
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 1
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 3

                ElseIf Zusätze = "6" Then
                    ' Dur Subdom. mit 6
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 4
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 6
                    Funktionsinfo(2).Besonderheit = 6
                    ' Here the sixth takes the slot of the fifth, so the result stays at three
                    ' tones: 4, 6 and 2.
                    Funktionsinfo(2).TonNr = 2

                    ' SUBDOMINANTE mit 4-6 (4vorhalt):
                ElseIf Zusätze = "4,6" Then
                    ' Dur Subdom. mit 6
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 4
                    Funktionsinfo(1).Besonderheit = 4
                    ' The third slot holds degree 7 labelled 4, which is a fourth above the root
                    ' degree 4. The sixth again replaces the fifth.
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 6
                    Funktionsinfo(2).TonNr = 2
                End If

                ' DOMINANTE:
            ElseIf Funktion = "D" Then

                If Zusätze = "" Then
                    ' Dur Dominante:
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    ' The dominant root is degree 5, so its third and fifth are degrees 7 and 2.
                    Funktionsinfo(2).TonNr = 2

                ElseIf Zusätze = "v" Then
                    ' Dur Dominante 9
                    Doppelfunktion = True
                    ReDim Funktionsinfo(4)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 4
                    Funktionsinfo(4).Besonderheit = 9
                    Funktionsinfo(4).TonNr = 6
                    Funktionsinfo(4).Vorzeichen = 2

                ElseIf Zusätze = "7,9" Then
                    ' Dur Dominante 9
                    ReDim Funktionsinfo(4)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 4
                    Funktionsinfo(4).Besonderheit = 9
                    ' Unlike "7,9>" and "v", the ninth here has no Vorzeichen.
                    Funktionsinfo(4).TonNr = 6

                ElseIf Zusätze = "7,9>" Then
                    ' Dur Dominante 9: --> 7
                    ReDim Funktionsinfo(4)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 4
                    Funktionsinfo(4).Besonderheit = 9
                    Funktionsinfo(4).TonNr = 6
                    ' Builds the same five tones as "v" but does not set Doppelfunktion, so the
                    ' root stays in the result.
                    Funktionsinfo(4).Vorzeichen = 2

                ElseIf Zusätze = "7" Then
                    ' Dur Dominante 7
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 4

                ElseIf Zusätze = "3,5,7" Then
                    ' Dominante 7
                    ReDim Funktionsinfo(3)
                    ' Identical to the plain "7" table above.
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 4

                ElseIf Zusätze = "3,5" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2

                ElseIf Zusätze = "3" Then
                    ' Dominante 5 ->3
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2

                    ' SUBDOMINANTE mit 4-6 ( siehe oben)
                ElseIf Zusätze = "4,6" Then
                    ' Dur Subdom. mit 4-6
                    ReDim Funktionsinfo(2)
                    ' Both the third and the fifth are replaced: degree 1 labelled 4 and degree 3
                    ' labelled 6 sit above root degree 5.
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 4
                    Funktionsinfo(1).TonNr = 1
                    Funktionsinfo(2).Besonderheit = 6
                    Funktionsinfo(2).TonNr = 3
                ElseIf Zusätze = ",4,6" Then
                    ' Dur Subdom. mit ,4-6
                    ReDim Funktionsinfo(2)
                    ' The leading empty part produces ",4,6", which gives the same three tones as
                    ' "4,6".
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 4
                    Funktionsinfo(1).TonNr = 1
                    Funktionsinfo(2).Besonderheit = 6
                    Funktionsinfo(2).TonNr = 3

                ElseIf Zusätze = "4" Then
                    ' Dominante Dur 4-5
                    ReDim Funktionsinfo(2)
                    ' Only the third is replaced by the fourth, so the fifth, degree 2, stays.
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 4
                    Funktionsinfo(1).TonNr = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2
                End If

                ' VARIABLE DOMINANTE:
            ElseIf Funktion = "Dv" Then

                ' Variable Dominante 
                ReDim Funktionsinfo(2)
                ' This branch does not test Zusätze, so any Zusätze string gives the same three
                ' tones, 7, 2 and 4.
                Funktionsinfo(0).Besonderheit = 1
                Funktionsinfo(0).TonNr = 7
                Funktionsinfo(1).Besonderheit = 3
                Funktionsinfo(1).TonNr = 2
                Funktionsinfo(2).Besonderheit = 5
                Funktionsinfo(2).TonNr = 4

                ' Variable Doppel-Dominante
            ElseIf Funktion = "DD" Then

                If Zusätze = "" Then
                    ' Dur Variable Doppeldominante:
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    ' The third of this chord on degree 2 is degree 4 with Vorzeichen 1, and it is
                    ' the only altered tone in the plain and "7" forms.
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 6
                ElseIf Zusätze = "7,9>" Then
                    ' Dur VDD 9 --> 7:
                    ReDim Funktionsinfo(4)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 6
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 1
                    Funktionsinfo(4).Besonderheit = 9
                    Funktionsinfo(4).TonNr = 3
                    ' The ninth, degree 3, gets Vorzeichen 2. The seventh, degree 1, stays plain.
                    Funktionsinfo(4).Vorzeichen = 2

                ElseIf Zusätze = "7" Then
                    ' Dur VDD 7:
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 6
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 1
                End If

            ElseIf Funktion = "D7" Then
                ' Dominante mit 7
                ' III -> (Dritte Umkehrung):   (PS: solche Angaben sind erlaubt, da 7 den höchsten Ton darstellt)
                ' VII -> (Erste Umkehrung):
                If Zusätze = "" Then
                    ' Only the empty Zusätze is accepted here. The tones match the Dur "D" table
                    ' with "7".
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 4
                End If

            ElseIf Funktion = "Tp" Then
                ' Parallele Tonika :
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    ' The relative tonic on degree 6 uses the same degrees, 6, 1 and 3, as the
                    ' minor tonic "t" further down.
                    Funktionsinfo(0).TonNr = 6
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 3
                ElseIf Zusätze = "7" Then
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 6
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 3
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 5
                End If
               
            ElseIf Funktion = "Sp" Then
                ' Parallele Subdom. :

                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 6
                ElseIf Zusätze = "n" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    Funktionsinfo(2).Besonderheit = 5
                    ' "n" replaces degree 6 with degree 7 carrying Vorzeichen 2 but keeps the
                    ' label 5, while the minor "s" with "n" labels the same replacement 6.
                    Funktionsinfo(2).TonNr = 7
                    Funktionsinfo(2).Vorzeichen = 2
                ElseIf Zusätze = "4" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 4
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 6
                ElseIf Zusätze = "3" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 6
                ElseIf Zusätze = "7" Then
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 6
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 1
                End If

            ElseIf Funktion = "dp" Then
                ' VARIABLE PARALLELE DOMINANTE: 
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    ' "dp" and "Dp" build degrees 3, 5 and 7 with no Vorzeichen, while "dP" raises
                    ' degree 5 with Vorzeichen 1. Case alone chooses between them.
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 7
                End If
            ElseIf Funktion = "dP" Then
                ' VARIABLE PARALLELE DOMINANTE: 
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    ' Degree 5 with Vorzeichen 1 is the only difference between this table and the
                    ' "dp" one.
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 7
                ElseIf Zusätze = "7" Then
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 7
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 2
                End If
            ElseIf Funktion = "Dp" Then
                ' Parallele Dominante mit Besonderheit 3 (-> Musilearn Version 2)

                If Zusätze = "" Then
                    ' D Dur:
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 7
                ElseIf Zusätze = "7" Then
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 7
                    Funktionsinfo(3).Besonderheit = 7
                    ' With "7", degree 2 is added as the seventh. Any other Zusätze leaves the
                    ' placeholder.
                    Funktionsinfo(3).TonNr = 2
                End If

            ElseIf Funktion = "Tg" Then
                ' Doppel-Dominante Doppelgriff (Dur): III & VII
                ReDim Funktionsinfo(2)
                ' This branch does not test Zusätze, and it produces the same degrees 3, 5 and 7
                ' as "dp".
                Funktionsinfo(0).Besonderheit = 1
                Funktionsinfo(0).TonNr = 3
                Funktionsinfo(1).Besonderheit = 3
                Funktionsinfo(1).TonNr = 5
                Funktionsinfo(2).Besonderheit = 5
                Funktionsinfo(2).TonNr = 7

            ElseIf Funktion = "Dp7" Then
                ' Parallele Dominante mit 7:
                ReDim Funktionsinfo(3)
                ' Same four tones as "Dp" with Zusätze "7", reached through the name alone.
                Funktionsinfo(0).Besonderheit = 1
                Funktionsinfo(0).TonNr = 3
                Funktionsinfo(1).Besonderheit = 3
                Funktionsinfo(1).TonNr = 5
                Funktionsinfo(2).Besonderheit = 5
                Funktionsinfo(2).TonNr = 7
                Funktionsinfo(3).Besonderheit = 7
                Funktionsinfo(3).TonNr = 2
            End If
        Else  ' **************** Moll
            ' Minor tables keep the major numbering of the key, with the minor tonic on degree 6,
            ' so "t" is degrees 6, 1 and 3.
            If Funktion = "t" Then
                ' Tonika: C - Eb - G
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 6
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 3
                End If
            ElseIf Funktion = "T" Then
                ' Dominantiche Tonika: C - E - G
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 6
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 1
                    ' The only difference from "t" is Vorzeichen 1 on the third, degree 1.
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 3
                End If

            ElseIf Funktion = "s" Then
                ' Subdominante : F - Ab - C
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    ' The minor subdominant is built on degree 2 with degrees 4 and 6 above it.
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 6
                ElseIf Zusätze = "n" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    ' "n" and "6" both replace the fifth with degree 7 labelled 6, and "n" adds
                    ' Vorzeichen 2 to that tone.
                    Funktionsinfo(2).Besonderheit = 6
                    Funktionsinfo(2).TonNr = 7
                    Funktionsinfo(2).Vorzeichen = 2
                ElseIf Zusätze = "5,6" Then
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 6
                    ' Keeps the full triad and adds degree 7 labelled 6, giving four tones.
                    Funktionsinfo(3).Besonderheit = 6
                    Funktionsinfo(3).TonNr = 7
                ElseIf Zusätze = "6" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    Funktionsinfo(2).Besonderheit = 6
                    Funktionsinfo(2).TonNr = 7
                End If
            ElseIf Funktion = "sn" Then
                ' Moll Subdominante with natural sixth. : F - Ab - Db (Teil 1) (PS: geht nur zusammen mit t(3))
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 2
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 4
                    Funktionsinfo(2).Besonderheit = 6
                    Funktionsinfo(2).TonNr = 7
                    ' Same tones as "s" with Zusätze "n".
                    Funktionsinfo(2).Vorzeichen = 2
                End If
            ElseIf Funktion = "D" Then
                ' Dominante D (nicht variable)
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    ' The minor dominant is built on degree 3, and its third, degree 5, is raised
                    ' with Vorzeichen 1 in every form below that keeps a third.
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 7

                ElseIf Zusätze = "7" Then
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(2).Besonderheit = 5
                    ' This sets entry 1's Vorzeichen after entry 2's Besonderheit. The order is
                    ' harmless, because each line writes a different field.
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).TonNr = 7
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 2

                ElseIf Zusätze = "v" Then
                    ReDim Funktionsinfo(4)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).TonNr = 7
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 2
                    Funktionsinfo(4).Besonderheit = 9
                    Funktionsinfo(4).TonNr = 4
                    ' With Doppelfunktion set, the root is dropped afterwards, so this returns
                    ' degree 5 with Vorzeichen 1 followed by degrees 7, 2 and 4.
                    Doppelfunktion = True

                ElseIf Zusätze = "7,9" Then
                    ReDim Funktionsinfo(4)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).TonNr = 7
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 2
                    Funktionsinfo(4).Besonderheit = 9
                    Funktionsinfo(4).TonNr = 4
                ElseIf Zusätze = "7,9>" Then
                    ReDim Funktionsinfo(4)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).TonNr = 7
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 2
                    Funktionsinfo(4).Besonderheit = 9
                    Funktionsinfo(4).TonNr = 4
                ElseIf Zusätze = "4,6,8" Then
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    ' The suspension forms of the minor dominant ("4,6,8", "4,6", "4") carry no
                    ' Vorzeichen on any tone, whereas the forms with a third raise degree 5.
                    Funktionsinfo(1).Besonderheit = 4
                    Funktionsinfo(1).TonNr = 6
                    Funktionsinfo(2).Besonderheit = 6
                    Funktionsinfo(2).TonNr = 1
                    Funktionsinfo(3).Besonderheit = 8
                    ' Besonderheit 8 repeats the root degree 3 as a fourth entry.
                    Funktionsinfo(3).TonNr = 3
                ElseIf Zusätze = "4,6" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 4
                    Funktionsinfo(1).TonNr = 6
                    Funktionsinfo(2).Besonderheit = 6
                    Funktionsinfo(2).TonNr = 1
                ElseIf Zusätze = "4" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 4
                    Funktionsinfo(1).TonNr = 6
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 7
                ElseIf Zusätze = "3,5,7" Then
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 7
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 2

                ElseIf Zusätze = "3,5" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 7
                ElseIf Zusätze = "3" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 7
                End If
                ' Variable Dominante
            ElseIf Funktion = "Dv" Or Funktion = "dv" Then
                ' This branch does not test Zusätze, and both spellings give the same tones as
                ' "Dv" in Dur.
                ReDim Funktionsinfo(2)
                Funktionsinfo(0).Besonderheit = 1
                Funktionsinfo(0).TonNr = 7
                Funktionsinfo(1).Besonderheit = 3
                Funktionsinfo(1).TonNr = 2
                Funktionsinfo(2).Besonderheit = 5
                Funktionsinfo(2).TonNr = 4


                ' Variable Doppel-Dominante
            ElseIf Funktion = "DD" Then
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    ' Built on degree 7, with degree 2 and degree 4 both raised by Vorzeichen 1.
                    Funktionsinfo(0).TonNr = 7
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 2
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 4
                    Funktionsinfo(2).Vorzeichen = 1
                ElseIf Zusätze = "v" Then
                    ReDim Funktionsinfo(4)
                    ' The flag is set after sizing the array. Its only effect is the root removal
                    ' at the end, which leaves degrees 2 and 4 (both Vorzeichen 1), 6 and 1.
                    Doppelfunktion = True
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 7
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 2
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 4
                    Funktionsinfo(2).Vorzeichen = 1
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 6
                    Funktionsinfo(4).Besonderheit = 9
                    Funktionsinfo(4).TonNr = 1
                ElseIf Zusätze = "7" Then
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 7
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 2
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 4
                    Funktionsinfo(2).Vorzeichen = 1
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 6
                End If
                ' Variable Doppel-Dominante
            ElseIf Funktion = "dd" Then
                ' Only "7" is accepted. Unlike "DD", degree 2 stays plain and only degree 4 is
                ' raised.
                If Zusätze = "7" Then
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 7
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 2
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 4
                    Funktionsinfo(2).Vorzeichen = 1
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 6
                End If
            ElseIf Funktion = "D7" Then
                ' Dominante mit 7
                ' III -> (Dritte Umkehrung):   (PS: solche Angaben sind erlaubt, da 7 den höchsten Ton darstellt)
                ' VII -> (Erste Umkehrung):
                If Zusätze = "" Then
                    ' Same four tones as the minor "D" with Zusätze "7".
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 3
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 5
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(1).Vorzeichen = 1
                    Funktionsinfo(2).TonNr = 7
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 2
                End If
            ElseIf Funktion = "tp" Or Funktion = "tP" Then
                ' Parallel Tonika
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    ' The parallel of the minor tonic is the plain major triad on degree 1.
                    Funktionsinfo(0).TonNr = 1
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 3
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 5
                End If
            ElseIf Funktion = "sp" Or Funktion = "sP" Then
                ' Parallele Subdominante 
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    ' Gives the same tones as the Dur subdominant "S".
                    Funktionsinfo(0).TonNr = 4
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 6
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 1
                End If

            ElseIf Funktion = "Dp" Or Funktion = "dP" Then
                ' Variable Parallele Dominante 
                If Zusätze = "" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    ' In minor these names build the triad on degree 5, the same tones as the Dur
                    ' "D". Zusätze "5" below gives identical output.
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2

                ElseIf Zusätze = "5" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2
                ElseIf Zusätze = "4" Then
                    ReDim Funktionsinfo(2)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 4
                    ' The fourth, degree 1, replaces the third, and the fifth stays.
                    Funktionsinfo(1).TonNr = 1
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2
                ElseIf Zusätze = "7" Then
                    ReDim Funktionsinfo(3)
                    Funktionsinfo(0).Besonderheit = 1
                    Funktionsinfo(0).TonNr = 5
                    Funktionsinfo(1).Besonderheit = 3
                    Funktionsinfo(1).TonNr = 7
                    Funktionsinfo(2).Besonderheit = 5
                    Funktionsinfo(2).TonNr = 2
                    Funktionsinfo(3).Besonderheit = 7
                    Funktionsinfo(3).TonNr = 4
                End If

            ElseIf Funktion = "Dp7" Or Funktion = "dP7" Then
                ' This branch does not test Zusätze, and it gives the same four tones as the Dur
                ' "D" with "7".
                ReDim Funktionsinfo(3)
                Funktionsinfo(0).Besonderheit = 1
                Funktionsinfo(0).TonNr = 5
                Funktionsinfo(1).Besonderheit = 3
                Funktionsinfo(1).TonNr = 7
                Funktionsinfo(2).Besonderheit = 5
                Funktionsinfo(2).TonNr = 2
                Funktionsinfo(3).Besonderheit = 7
                Funktionsinfo(3).TonNr = 4

            ElseIf Funktion = "tG" Then
                ' Tonika Doppelgriff (minor) :
                ReDim Funktionsinfo(2)
                ' This branch does not test Zusätze, and it gives degrees 4, 6 and 1, the same as
                ' the Dur subdominant.
                Funktionsinfo(0).Besonderheit = 1
                Funktionsinfo(0).TonNr = 4
                Funktionsinfo(1).Besonderheit = 3
                Funktionsinfo(1).TonNr = 6
                Funktionsinfo(2).Besonderheit = 5
                Funktionsinfo(2).TonNr = 1
            End If
        End If

        ' Every branch sizes at least three entries, so Length 1 means no table matched. The
        ' message shows the name and the additions after stripping and normalising, not what the
        ' caller passed.
        If Funktionsinfo.Length = 1 Then
            MsgBox(Übersetzen(325) & Funktion & Übersetzen(326) & Zusätze, MsgBoxStyle.Information)   ' Funktion nicht implementiert
        End If

        ' Harmonie-Display: Töne für Wiedergabe aufbereiten:
        If (Doppelfunktion = True) And (Funktionsinfo.Length > 1) Then
            ' Shifts every tone down one slot and then shrinks the array by one. This drops entry
            ' 0, the root labelled 1, and keeps the rest in order, so five tones become four. The
            ' Length > 1 test keeps the placeholder of an unknown function from being shrunk to an
            ' empty array.
            For i = 0 To Funktionsinfo.Length - 2
                Funktionsinfo(i) = Funktionsinfo(i + 1)
            Next
            ReDim Preserve Funktionsinfo(Funktionsinfo.Length - 2)
        End If

        ' Transponieren:
        If Tonart <> 0 Then
            Dim n As Integer
            ' Transposition runs after the root has been removed, so only the remaining tones can
            ' fail. Any failure again collapses the result to one zeroed element without a
            ' message.
            For n = 0 To Funktionsinfo.Length - 1
                Funktionsinfo(n) = Transponieren(Funktionsinfo(n), Tonart)
                If Funktionsinfo(n).TonNr = -1 Then
                    ReDim Funktionsinfo(0)
                    Exit For
                End If
            Next
        End If

        ' Besonderheit is kept through transposition, so callers can still identify each tone's
        ' role after the key change.
        Return Funktionsinfo

    End Function

#Region "Subs + Funktionen           Transponieren "

    'Transponiert einen Ton in eine andere Tonart 
    Public Function Transponieren(ByVal Quellton As Ton_Info, ByVal Zieltonart As Integer) As Ton_Info
        ' Starts from a copy of Quellton, so Besonderheit, Belegt and Dauer carry over unchanged.
        ' Only TonNr, Vorzeichen and Oktave are recomputed.
        Transponieren = Quellton
        Dim Distanz As Integer
        Dim HalbtonAbstand As Integer

        ' Key 0 returns the copy untouched, including its Oktave, while every other key resets
        ' Oktave to 0 below.
        If Zieltonart = 0 Then
            Exit Function    'C ist immer als Tonart C-Dur verstanden -> Es findet keine Transponierung statt
        End If

        If 1 = 1 Then
            ' Distanz is the number of scale degrees to step down. HalbtonAbstand is how many
            ' semitones the source must lie above the result. Keys outside -7 to 7 keep both at 0,
            ' so the degree stays the same and only a zero pitch difference is accepted.
            Distanz = 0
            HalbtonAbstand = 0

            ' Im MIDI-Bereich werden die Töne folgendermassen festgehalten:
            '            C   C#  D  D#  E  F  F#  G  G#  A  A#   B'
            '   midiNota=0  1   2  3   4  5  6   7  8   9  10  11
            '
            'Weisse Tasten:  0   2  4   5  7  9  11
            'Schwarze Tasten:  1   3      6   8  10
            'Ein normales Klavier beinhaltet die MidiNotenn 21 - 108 ( A0 = 21 - C8=108)

            ' zweithöchster Ton = C-Tonart.
            ' HalbtonAbstand berechnen (C -> C# = 1 Halbton)
            If Zieltonart = -1 Then  ' G-Dur  (1318,00)
                ' For key -1, degree 1 at Oktave 0 steps down four times: 0 wraps to 7 with Oktave
                ' -1, then 6, 5 and 4. The check then looks for a Vorzeichen that puts that degree
                ' exactly 7 semitones below the source.
                Distanz = 4   ' Zu tief
                HalbtonAbstand = 7
            ElseIf Zieltonart = -2 Then  ' D-Dur (1174,66),
                Distanz = 1   ' Zu tief
                HalbtonAbstand = 2
            ElseIf Zieltonart = -3 Then ' A - Dur (0880,00)
                Distanz = 5   ' Zu tief
                HalbtonAbstand = 9
            ElseIf Zieltonart = -4 Then ' E - Dur (1046,5)
                Distanz = 2   ' Zu tief
                HalbtonAbstand = 4
            ElseIf Zieltonart = -5 Then ' H - Dur (1976,00)
                Distanz = 6   ' Zu tief
                HalbtonAbstand = 11
            ElseIf Zieltonart = -6 Then ' FIS - Dur (1480,00)
                Distanz = 3   ' Zu tief
                HalbtonAbstand = 6
            ElseIf Zieltonart = -7 Then ' CIS - Dur (2218,00)
                Distanz = 7   ' Zu tief
                ' Stepping down all seven degrees lands on the same degree one octave lower, so
                ' this key asks for 13 semitones, one more than an octave.
                HalbtonAbstand = 13
                ' DIE FOLGENDEN sind HÖHERE INTERVALLE:
            ElseIf Zieltonart = 1 Then  ' F - Dur  (698,46)
                Distanz = 3 ' Zu hoch
                HalbtonAbstand = 5
            ElseIf Zieltonart = 2 Then  ' B - Dur  (0932,33)
                Distanz = 6
                HalbtonAbstand = 10
            ElseIf Zieltonart = 3 Then  ' ES - Dur
                Distanz = 2
                HalbtonAbstand = 3
            ElseIf Zieltonart = 4 Then  ' AS - Dur  (415,30)
                Distanz = 5
                HalbtonAbstand = 8
            ElseIf Zieltonart = 5 Then  ' DES - Dur
                Distanz = 1
                HalbtonAbstand = 1
            ElseIf Zieltonart = 6 Then  ' GES - Dur
                Distanz = 4
                HalbtonAbstand = 6
            ElseIf Zieltonart = 7 Then  ' CES - Dur
                Distanz = 7
                ' This also steps down seven degrees, to the same degree an octave lower, but asks
                ' for 11 semitones, one less than an octave.
                HalbtonAbstand = 11
            End If

            Dim k As Boolean

            Dim i As Integer
            ' Each step lowers the degree by one. Passing below 1 wraps to 7 and lowers Oktave, so
            ' the pitch comparison below sees the real distance between the two tones.
            For i = 1 To Distanz
                Transponieren.TonNr = Transponieren.TonNr - 1
                If Transponieren.TonNr = 0 Then
                    Transponieren.TonNr = 7
                    Transponieren.Oktave = Transponieren.Oktave - 1
                End If
            Next


            ' Transponierung überprüfen:
            Dim TKorrigieren As Integer = 0
            Dim GefundeneHalbtonDistanz As Integer
            k = False
            ' Tries Vorzeichen 0, 1 and 2 in that order and keeps the first that fits, so a plain
            ' tone is preferred over either accidental.
            For TKorrigieren = 0 To 2
                ' Val turns both Get_MIDI_Tonhöhe results into numbers, and the candidate's value
                ' is subtracted from the source's. A positive difference therefore means the
                ' candidate lies below the source, which is what every HalbtonAbstand in the table
                ' expects.
                GefundeneHalbtonDistanz = CInt(Val(md_h1.Get_MIDI_Tonhöhe(Quellton.Oktave, Quellton.TonNr, Quellton.Vorzeichen)) - Val(md_h1.Get_MIDI_Tonhöhe(Transponieren.Oktave, Transponieren.TonNr, TKorrigieren)))
                If GefundeneHalbtonDistanz = HalbtonAbstand Then
                    Transponieren.Vorzeichen = TKorrigieren
                    k = True
                    Exit For
                End If
            Next
            ' The lowered Oktave is needed only for the check above. The returned tone always has
            ' Oktave 0, whatever the source Oktave was.
            Transponieren.Oktave = 0
            If k = False Then
                ' No Vorzeichen from 0 to 2 gave the required interval. The table functions
                ' discard their whole array when they see this marker.
                Transponieren.TonNr = -1
            End If
        End If
        Return Transponieren
    End Function

    'Transponiert einen Ton in eine andere Tonart, aber die neuer Ton liegt immer in der selben Oktave wie der Quellton. 
    Public Function Transponieren_Oktave(ByVal Quellton As Ton_Info, ByVal Zieltonart As Integer) As Ton_Info
        ' Follows the same steps as Transponieren but never resets Oktave. The result keeps the
        ' source Oktave minus one for each wrap past degree 1. For example, degree 1 at Oktave 0
        ' with key 5 (Distanz 1) becomes degree 7 at Oktave -1.
        Transponieren_Oktave = Quellton
        Dim Distanz As Integer
        Dim HalbtonAbstand As Integer

        If Zieltonart = 0 Then
            Exit Function    'C ist immer als Tonart C-Dur verstanden -> Es findet keine Transponierung statt
        End If

        Distanz = 0
        HalbtonAbstand = 0

        ' Im MIDI-Bereich werden die Töne folgendermassen festgehalten:
        '            C   C#  D  D#  E  F  F#  G  G#  A  A#   B'
        '   midiNota=0  1   2  3   4  5  6   7  8   9  10  11
        '
        'Weisse Tasten:  0   2  4   5  7  9  11
        'Schwarze Tasten:  1   3      6   8  10
        'Ein normales Klavier beinhaltet die MidiNotenn 21 - 108 ( A0 = 21 - C8=108)

        ' zweithöchster Ton = C-Tonart.
        ' HalbtonAbstand berechnen (C -> C# = 1 Halbton)
        If Zieltonart = -1 Then  ' G-Dur  (1318,00)
            ' This key table duplicates the one in Transponieren value for value, and both must be
            ' changed together or the two functions will disagree.
            Distanz = 4   ' Zu tief
            HalbtonAbstand = 7
        ElseIf Zieltonart = -2 Then  ' D-Dur (1174,66),
            Distanz = 1   ' Zu tief
            HalbtonAbstand = 2
        ElseIf Zieltonart = -3 Then ' A - Dur (0880,00)
            Distanz = 5   ' Zu tief
            HalbtonAbstand = 9
        ElseIf Zieltonart = -4 Then ' E - Dur (1046,5)
            Distanz = 2   ' Zu tief
            HalbtonAbstand = 4
        ElseIf Zieltonart = -5 Then ' H - Dur (1976,00)
            Distanz = 6   ' Zu tief
            HalbtonAbstand = 11
        ElseIf Zieltonart = -6 Then ' FIS - Dur (1480,00)
            Distanz = 3   ' Zu tief
            HalbtonAbstand = 6
        ElseIf Zieltonart = -7 Then ' CIS - Dur (2218,00)
            Distanz = 7   ' Zu tief
            HalbtonAbstand = 13
            ' DIE FOLGENDEN sind HÖHERE INTERVALLE:
        ElseIf Zieltonart = 1 Then  ' F - Dur  (698,46)
            Distanz = 3 ' Zu hoch
            HalbtonAbstand = 5
        ElseIf Zieltonart = 2 Then  ' B - Dur  (0932,33)
            Distanz = 6
            HalbtonAbstand = 10
        ElseIf Zieltonart = 3 Then  ' ES - Dur
            Distanz = 2
            HalbtonAbstand = 3
        ElseIf Zieltonart = 4 Then  ' AS - Dur  (415,30)
            Distanz = 5
            HalbtonAbstand = 8
        ElseIf Zieltonart = 5 Then  ' DES - Dur
            Distanz = 1
            HalbtonAbstand = 1
        ElseIf Zieltonart = 6 Then  ' GES - Dur
            Distanz = 4
            HalbtonAbstand = 6
        ElseIf Zieltonart = 7 Then  ' CES - Dur
            Distanz = 7
            HalbtonAbstand = 11
        End If

        Dim k As Boolean

        Dim i As Integer
        ' Same stepping as in Transponieren. Here the lowered Oktave is returned to the caller
        ' instead of being discarded.
        For i = 1 To Distanz
            Transponieren_Oktave.TonNr = Transponieren_Oktave.TonNr - 1
            If Transponieren_Oktave.TonNr = 0 Then
                Transponieren_Oktave.TonNr = 7
                Transponieren_Oktave.Oktave = Transponieren_Oktave.Oktave - 1
            End If
        Next


        ' Transponierung überprüfen:
        Dim TKorrigieren As Integer = 0
        Dim GefundeneHalbtonDistanz As Integer
        k = False
        ' Same preference order, 0, then 1, then 2. The first Vorzeichen whose pitch lies
        ' HalbtonAbstand semitones below the source is kept.
        For TKorrigieren = 0 To 2
            GefundeneHalbtonDistanz = CInt(Val(md_h1.Get_MIDI_Tonhöhe(Quellton.Oktave, Quellton.TonNr, Quellton.Vorzeichen)) - Val(md_h1.Get_MIDI_Tonhöhe(Transponieren_Oktave.Oktave, Transponieren_Oktave.TonNr, TKorrigieren)))
            If GefundeneHalbtonDistanz = HalbtonAbstand Then
                Transponieren_Oktave.Vorzeichen = TKorrigieren
                k = True
                Exit For
            End If
        Next
        If k = False Then
            ' Same failure marker as in Transponieren, with Oktave left at its stepped value.
            Transponieren_Oktave.TonNr = -1
        End If
        Return Transponieren_Oktave
    End Function


    ' Nebenfunktion
    ' Setzt mehrere Zusätze separat mit Kommas getrennt zusammen.
    'Zusätze = Zusammenfügen("3","5","6")
    Private Function Zusätze_Zusammenfügen(ByVal Zusätze() As String) As String
        ' Returns an empty string when the array has no elements.
        Zusätze_Zusammenfügen = ""
        If Zusätze.Length > 0 Then
            Dim n As Integer
            For n = 0 To Zusätze.Length - 1
                ' Each part is trimmed and followed by a comma, so an empty part still contributes
                ' its comma. For example, {"", " 4", "6"} becomes ",4,6,".
                Zusätze_Zusammenfügen = Zusätze_Zusammenfügen & Trim(Zusätze(n)) & ","
            Next
            ' Cuts the single trailing comma. With the example above the result is ",4,6", which
            ' matches a branch in Funktions_Töne.
            Zusätze_Zusammenfügen = Trim(Mid(Zusätze_Zusammenfügen, 1, Len(Zusätze_Zusammenfügen) - 1))
        End If
    End Function


#End Region


End Module
