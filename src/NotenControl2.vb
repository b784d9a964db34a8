' Provides a user control for entering a one-voice melody into four bars of treble staff, two bars
' per system, and for printing it with the key and first note of a melody loaded from a text file.
' Toolbar clicks set the next note's length code, dot and accidental. NotenControl_MouseMove turns
' the pointer position into a pitch and a preview point, and NotenControl_MouseDown calls it first
' and then inserts or selects a note in the bar under the click. Edited notes live in TaktNoten
' with per-bar counts in TPos, both indexed from 1, while the loaded melody is kept apart in the
' public mel_ arrays. OnPaint draws staff, key, notes and each head's hit rectangle into
' _backBuffer, which the print page scales onto paper; drawing and hit-testing each compute the
' TaktX grid from Style.
Imports Toub.Sound.Midi

Public Class NotenControl2
    'Allg. Control-Variablen:
    Private Takt As String
    Private Schlüssel As Integer
    Private Editierbar_i As Boolean
    ''' <summary>
    ''' Tonart_i is the key as a count of accidentals, negative for flats and positive for sharps,
    ''' -7 to 7 as Get_Tonart and Set_Tonart handle it; Tongeschlecht_i selects major at 0 and minor
    ''' for any other value.
    ''' </summary>
    Private Tonart_i, Tongeschlecht_i As Integer

    Private Viertakte As Boolean = True
    Private Notenlinienabstand As Integer = 5

    Private Taktgröße As Integer = 100
    Private _backBuffer As Bitmap

    ''' <summary>
    ''' Hit rectangles of bars 1 to 4 (index 0 unused), rebuilt by both OnPaint and
    ''' NotenControl_MouseMove; with the Load values bar 1 is at x 125, y 50, 330 wide and 140 high,
    ''' bar 2 starts at x 455, and bars 3 and 4 start at y 190.
    ''' </summary>
    Private TaktX(4) As Rectangle
    ''' <summary>
    ''' Selektierung holds the selected note as (bar, index); bars and indexes start at 1, so the
    ''' empty Point (0,0) that the code compares against Nothing means no selection. Snipp_In is the
    ''' snapped point of the grey pitch preview.
    ''' </summary>
    Private Selektierung, Snipp_In As New Point

    'Vorauswahl für neue Note einfügen:
    Private Sel_Punktierung As Boolean = False
    ''' <summary>
    ''' Duration code for the next inserted note: 1 whole, 2 half, 4 quarter, 8 eighth, 16
    ''' sixteenth, and 3, 5, 9 for dotted half, quarter and eighth. It starts at 0, which
    ''' Get_Schläge_Note maps to zero width.
    ''' </summary>
    Private Sel_Note As Integer = 0
    ''' <summary>
    ''' Sel_Ton (1 to 7 for c to h), Sel_Okt (0 is the one-line octave) and Sel_Sys (system 1 or 2)
    ''' describe the pitch under the mouse and are written only by NotenControl_MouseMove.
    ''' </summary>
    Private Sel_Okt As Integer = 0, Sel_Ton As Integer = 0, Sel_Sys As Integer = 0

    'Vorzeichen Variablen:
    Private VZ_Gesamt(7) As Byte
    ''' <summary>
    ''' VZ_Gesamt holds the key's accidental per note name 1 to 7 (0 none, 1 sharp, 2 flat); VZ_takt
    ''' is a per-bar copy that OnPaint resets at each bar and updates as accidentals appear, so an
    ''' accidental carries to the end of its bar.
    ''' </summary>
    Private VZ_takt(4, 7) As Byte
    ''' <summary>
    ''' Accidental chosen in the toolbar for new notes, in the same 0/1/2 coding.
    ''' </summary>
    Private VZ As Integer = 0

    ''' <summary>
    ''' Last mouse location, read by OnPaint to decide whether to draw the pitch preview.
    ''' </summary>
    Private Mausposition As New Point

    Public Property Hintergrundfarbe As Color
        Get
            Return Me.BackColor
        End Get
        Set(value As Color)
            Me.BackColor = value
        End Set
    End Property

    Public Property Rahmen As Boolean
        Get
            ' Maps BorderStyle onto a Boolean: FixedSingle reads True and any other border style,
            ' Fixed3D included, reads False.
            If BorderStyle = BorderStyle.FixedSingle Then Return True Else Return False
        End Get
        Set(value As Boolean)
            If value = True Then
                BorderStyle = BorderStyle.FixedSingle
            Else
                BorderStyle = BorderStyle.None
            End If
        End Set
    End Property

    Private Style As New Style_Info
    ''' <summary>
    ''' Edited notes per bar, used from index 1 with TPos holding each bar's count; slots above the
    ''' count may keep old data but are never drawn or hit-tested.
    ''' </summary>
    Private TaktNoten(4, 100) As Noten_Info
    Public mel_TaktNoten_E(4, 100) As Noten_Info
    Private Zeichensatz As New Zeichensatz_info

    Private TPos(4) As Integer
    Public mel_TPos_E(4) As Integer

    ''' <summary>
    ''' One note: Tonhöhe 1 to 7 names c to h, Oktave 0 is the one-line octave with -1 below and 1
    ''' above, Vorzeichen uses 0 none, 1 sharp, 2 flat, and Dauer holds a Sel_Note code. Bereich is
    ''' the head rectangle OnPaint writes; a Farbe of Nothing falls back to Style.Notenfarbe.
    ''' </summary>
    Public Structure Noten_Info
        Dim Oktave As Integer
        Dim Tonhöhe As Integer
        Dim Vorzeichen As Integer
        Dim Dauer As Integer
        Dim Bereich As Rectangle
        Dim Farbe As Brush
        Dim Unsichtbar As Boolean
        Dim Haltebogen As Boolean
        Dim Triole As Boolean 'ist sie Teil einer Triole?
    End Structure

    ''' <summary>
    ''' Layout values in pixels, filled by Load; OnPaint and NotenControl_MouseMove both derive the
    ''' bar grid from them, so a change here moves drawing and hit-testing together.
    ''' </summary>
    Public Structure Style_Info
        Dim Notenlinienzwischenraum As Integer
        Dim Taktgröße As Integer
        Dim Abstand_Links As Integer
        Dim Abstand_Oben As Integer
        Dim Notenfarbe As Brush
        Dim Linienfarbe As Color
        Dim Liniendicke As Integer
        Dim Systemzwischenraum As Integer
        Dim Vorzeichenplatz As Integer
        Dim Ausgewählt_Color As Brush
    End Structure

    Public Structure Zeichensatz_info
        Dim Violinschlüssel, Bassschlüssel, Tenorschlüssel As Char

        Dim Ganze As Char
        Dim Halbe_o, Viertel_o, Achtel_o, Sechzehntel_o, Zweiunddreißigstel_o As Char
        Dim Halbe_u, Viertel_u, Achtel_u, Sechzehntel_u, Zweiunddreißigstel_u As Char

        Dim Punkt As Char
        Dim Kreuz As Char
        Dim b As Char
        Dim Auflösungszeichen As Char

        Dim zwei_o, zwei_u, drei_o, vier_o, vier_u, sechs_o, acht_u As Char
    End Structure

    ''' <summary>
    ''' MouseDown and MouseMove are wired here because their handler methods carry no Handles
    ''' clause.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.MouseDown, AddressOf NotenControl_MouseDown
        AddHandler Me.MouseMove, AddressOf NotenControl_MouseMove
    End Sub

    ''' <summary>
    ''' Colours one edited note; OnPaint uses this colour unless the note is selected, where
    ''' Style.Ausgewählt_Color wins. Indexes must lie within TaktNoten, bar 0 to 4 and note 0 to
    ''' 100.
    ''' </summary>
    Public Sub Set_Color(Takt_Nr As Integer, NotenNr As Integer, Farbe As Brush)
        TaktNoten(Takt_Nr, NotenNr).Farbe = Farbe
    End Sub


    ''' <summary>
    ''' Names the key from Tonart_i, giving the major name when Tongeschlecht_i is 0 and the
    ''' relative minor otherwise; for example -2 gives B-Dur or g-Moll. A Tonart_i outside -7 to 7
    ''' returns the empty string.
    ''' </summary>
    Public Function Get_Tonart() As String
        Dim Tonart_S As String = ""

        If Tongeschlecht_i = 0 Then
            If Tonart_i = -7 Then Tonart_S = "Ces-Dur"
            If Tonart_i = -6 Then Tonart_S = "Ges-Dur"
            If Tonart_i = -5 Then Tonart_S = "Des-Dur"
            If Tonart_i = -4 Then Tonart_S = "As-Dur"
            If Tonart_i = -3 Then Tonart_S = "Es-Dur"
            If Tonart_i = -2 Then Tonart_S = "B-Dur"
            If Tonart_i = -1 Then Tonart_S = "F-Dur"
            If Tonart_i = 0 Then Tonart_S = "C-Dur"
            If Tonart_i = 1 Then Tonart_S = "G-Dur"
            If Tonart_i = 2 Then Tonart_S = "D-Dur"
            If Tonart_i = 3 Then Tonart_S = "A-Dur"
            If Tonart_i = 4 Then Tonart_S = "E-Dur"
            If Tonart_i = 5 Then Tonart_S = "H-Dur"
            If Tonart_i = 6 Then Tonart_S = "Fis-Dur"
            If Tonart_i = 7 Then Tonart_S = "Cis-Dur"
        Else
            If Tonart_i = -7 Then Tonart_S = "as-Moll"
            If Tonart_i = -6 Then Tonart_S = "es-Moll"
            If Tonart_i = -5 Then Tonart_S = "b-Moll"
            If Tonart_i = -4 Then Tonart_S = "f-Moll"
            If Tonart_i = -3 Then Tonart_S = "C-Moll"
            If Tonart_i = -2 Then Tonart_S = "g-Moll"
            If Tonart_i = -1 Then Tonart_S = "d-Moll"
            If Tonart_i = 0 Then Tonart_S = "a-Moll"
            If Tonart_i = 1 Then Tonart_S = "e-Moll"
            If Tonart_i = 2 Then Tonart_S = "h-Moll"
            If Tonart_i = 3 Then Tonart_S = "fis-Moll"
            If Tonart_i = 4 Then Tonart_S = "cis-Moll"
            If Tonart_i = 5 Then Tonart_S = "gis-Moll"
            If Tonart_i = 6 Then Tonart_S = "dis-Moll"
            If Tonart_i = 7 Then Tonart_S = "ais-Moll"
        End If

        Return Tonart_S
    End Function
    Public Sub Load_Melodiediktat(Dateiname As String)
        ' The file is opened before Try, so only a reader that opened reaches the Finally that
        ' closes it, even when a line fails to parse.
        Dim StrFile As IO.StreamReader = IO.File.OpenText(Dateiname) 'Datei wird geöffnet
        Try
            Dim strLine As String
            Dim strParts() As String

            Dim Oktav, Ton_Nr, Vorzeichen, Note, Stelle, TaktNr As Integer
            strLine = Trim(StrFile.ReadLine())  'aktuelle Zeile in Variable einlesen
            ' Val returns 0 for a line with no leading number, so a blank first two lines give C
            ' major.
            Set_Tonart(Val(strLine))
            strLine = Trim(StrFile.ReadLine())  'aktuelle Zeile in Variable einlesen
            Tongeschlecht_i = Val(strLine)
            strLine = Trim(StrFile.ReadLine())  'aktuelle Zeile in Variable einlesen
            Takt = strLine

            Do
                strLine = Trim(StrFile.ReadLine())  'aktuelle Zeile in Variable einlesen
                strParts = strLine.Split(",")
                Oktav = Val(strParts(0))
                Ton_Nr = Val(strParts(1))
                Vorzeichen = Val(strParts(2))
                Note = Val(strParts(3))
                Stelle = Val(strParts(4))

                ' The count is raised before writing, so notes land from index 1 upwards like TPos
                ' and TaktNoten; the bar number must lie within 0 to 4 and each bar has room for
                ' 100 notes.
                mel_TPos_E(Stelle) += 1
                mel_TaktNoten_E(Stelle, mel_TPos_E(Stelle)).Dauer = Note
                mel_TaktNoten_E(Stelle, mel_TPos_E(Stelle)).Farbe = Brushes.DarkBlue
                mel_TaktNoten_E(Stelle, mel_TPos_E(Stelle)).Oktave = Oktav
                mel_TaktNoten_E(Stelle, mel_TPos_E(Stelle)).Tonhöhe = Ton_Nr
                mel_TaktNoten_E(Stelle, mel_TPos_E(Stelle)).Vorzeichen = Vorzeichen

            Loop Until StrFile.EndOfStream = True

        Finally
            StrFile.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Removes the selected note by shifting the later notes of its bar down one slot and lowering
    ''' the count; with three notes and note 1 selected, slot 1 takes note 2, slot 2 takes note 3
    ''' and TPos becomes 2. When the last note is selected only the count drops. The selection is
    ''' cleared because its index would now point at another note.
    ''' </summary>
    Private Sub Delete_Note()
        Dim Loop1 As Integer

        If Selektierung = Nothing Then MsgBox("Bitte vorher die Note auswählen, die gelöscht werden soll.", vbOKOnly + vbCritical, "Noteneingabe") : Exit Sub
        If TPos(Selektierung.X) > Selektierung.Y Then
            For Loop1 = Selektierung.Y To TPos(Selektierung.X) - 1
                TaktNoten(Selektierung.X, Loop1) = TaktNoten(Selektierung.X, Loop1 + 1)
            Next Loop1
            TPos(Selektierung.X) = TPos(Selektierung.X) - 1
        Else
            TPos(Selektierung.X) = TPos(Selektierung.X) - 1
        End If

        Selektierung = Nothing

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Stores the key and fills VZ_Gesamt, indexed by note name 1 to 7 (c to h), with 1 for sharp
    ''' and 2 for flat. Sharps accumulate in the order f, c, g, d, a, e, h and flats in h, e, a, d,
    ''' g, c, f, so Tonart 2 marks c and f with 1 and Tonart -3 marks e, a and h with 2. Values
    ''' outside -7 to 7 leave every entry at 0.
    ''' </summary>
    Private Sub Set_Tonart(ByVal Tonart As Integer)
        Dim Loop1 As Integer

        'Variablen Aktualisieren:
        Tonart_i = Tonart

        'Alle Vorzeichen auf auflösen setzen
        For Loop1 = 1 To 7
            ' Every name is reset first, so a key change keeps no entry from the previous key;
            ' entry 0 is never used.
            VZ_Gesamt(Loop1) = 0
        Next Loop1

        'wenn Tonart bestimmte Vorzeichen benötigt, werden die auch sichtbar:
        If Tonart = -7 Then
            VZ_Gesamt(1) = 2
            VZ_Gesamt(2) = 2
            VZ_Gesamt(3) = 2
            VZ_Gesamt(4) = 2
            VZ_Gesamt(5) = 2
            VZ_Gesamt(6) = 2
            VZ_Gesamt(7) = 2
        ElseIf Tonart = 7 Then
            VZ_Gesamt(1) = 1
            VZ_Gesamt(2) = 1
            VZ_Gesamt(3) = 1
            VZ_Gesamt(4) = 1
            VZ_Gesamt(5) = 1
            VZ_Gesamt(6) = 1
            VZ_Gesamt(7) = 1
        ElseIf Tonart = -6 Then
            VZ_Gesamt(1) = 2
            VZ_Gesamt(2) = 2
            VZ_Gesamt(3) = 2
            VZ_Gesamt(5) = 2
            VZ_Gesamt(6) = 2
            VZ_Gesamt(7) = 2
        ElseIf Tonart = 6 Then
            VZ_Gesamt(1) = 1
            VZ_Gesamt(2) = 1
            VZ_Gesamt(3) = 1
            VZ_Gesamt(4) = 1
            VZ_Gesamt(5) = 1
            VZ_Gesamt(6) = 1
        ElseIf Tonart = -5 Then
            VZ_Gesamt(2) = 2
            VZ_Gesamt(3) = 2
            VZ_Gesamt(5) = 2
            VZ_Gesamt(6) = 2
            VZ_Gesamt(7) = 2
        ElseIf Tonart = 5 Then
            VZ_Gesamt(1) = 1
            VZ_Gesamt(2) = 1
            VZ_Gesamt(4) = 1
            VZ_Gesamt(5) = 1
            VZ_Gesamt(6) = 1
        ElseIf Tonart = -4 Then
            VZ_Gesamt(2) = 2
            VZ_Gesamt(3) = 2
            VZ_Gesamt(6) = 2
            VZ_Gesamt(7) = 2
        ElseIf Tonart = 4 Then
            VZ_Gesamt(1) = 1
            VZ_Gesamt(2) = 1
            VZ_Gesamt(4) = 1
            VZ_Gesamt(5) = 1
        ElseIf Tonart = -3 Then
            VZ_Gesamt(3) = 2
            VZ_Gesamt(6) = 2
            VZ_Gesamt(7) = 2
        ElseIf Tonart = 3 Then
            VZ_Gesamt(1) = 1
            VZ_Gesamt(4) = 1
            VZ_Gesamt(5) = 1
        ElseIf Tonart = -2 Then
            VZ_Gesamt(3) = 2
            VZ_Gesamt(7) = 2
        ElseIf Tonart = 2 Then
            VZ_Gesamt(1) = 1
            VZ_Gesamt(4) = 1
        ElseIf Tonart = -1 Then
            VZ_Gesamt(7) = 2
        ElseIf Tonart = 1 Then
            VZ_Gesamt(4) = 1
        End If

    End Sub
    ''' <summary>
    ''' Names the first note of bar 1 of the loaded melody; Tonhöhe 5, Oktave 0, Vorzeichen 0 gives
    ''' g'. With nothing loaded the slot holds zeros and the result is just the octave mark '.
    ''' </summary>
    Public Function Get_Anfangston() As String
        Dim Anfangston As String

        Anfangston = Get_Ton_Name(mel_TaktNoten_E(1, 1).Tonhöhe, mel_TaktNoten_E(1, 1).Oktave, mel_TaktNoten_E(1, 1).Vorzeichen)

        Return Anfangston
    End Function
    ''' <summary>
    ''' Sets defaults, the layout in Style and the toolbar state. It also runs from OnPaint and
    ''' NotenControl_MouseMove while Style.Notenlinienzwischenraum is still 0, so that field must
    ''' stay non-zero here or the layout would be reloaded on every paint and mouse move.
    ''' </summary>
    Private Sub NotenControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Standartwerte laden:
        Takt = "44"
        Schlüssel = 0
        Viertakte = True

        'Zeichensatz erstellen:
        Zeichensatz.Ganze = "¬"
        Zeichensatz.Halbe_o = "°"
        Zeichensatz.Halbe_u = CChar(Chr(129))
        Zeichensatz.Viertel_o = "±"
        Zeichensatz.Achtel_o = "Ä"
        Zeichensatz.Achtel_u = CChar(Chr(131))
        Zeichensatz.Sechzehntel_o = "Å"
        Zeichensatz.Sechzehntel_u = CChar(Chr(132))
        Zeichensatz.Zweiunddreißigstel_o = "Æ"
        Zeichensatz.Zweiunddreißigstel_u = CChar(Chr(133))

        Zeichensatz.Punkt = "."
        Zeichensatz.Violinschlüssel = "¥"
        Zeichensatz.Bassschlüssel = "¨"
        Zeichensatz.Tenorschlüssel = "ª"

        Zeichensatz.zwei_o = CChar(Chr(178))
        Zeichensatz.zwei_u = CChar(Chr(189))
        Zeichensatz.vier_o = CChar(Chr(166))
        Zeichensatz.vier_u = CChar(Chr(188))
        Zeichensatz.drei_o = CChar(Chr(179))
        Zeichensatz.sechs_o = CChar(Chr(254))
        Zeichensatz.acht_u = CChar(Chr(190))

        Zeichensatz.Kreuz = "#"
        Zeichensatz.b = "@"
        Zeichensatz.Auflösungszeichen = "$"


        ' Double buffering and UserPaint together with the empty OnPaintBackground let OnPaint
        ' cover the whole client area without a separate erase.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.UserPaint, True)
        ToolStrip1.Cursor = Cursors.Arrow

        'Style laden:
        Style.Abstand_Links = 5
        ' Abstand_Oben is the top staff line of system 1, Systemzwischenraum the gap from the
        ' bottom line of system 1 to the top line of system 2, and Vorzeichenplatz the room left
        ' of bar 1 for clef, key and meter.
        Style.Abstand_Oben = 100
        Style.Liniendicke = 1
        Style.Linienfarbe = Color.FromArgb(80, 80, 80)
        Style.Notenfarbe = Brushes.Black
        Style.Notenlinienzwischenraum = 10
        Style.Taktgröße = 330
        Style.Systemzwischenraum = 100
        Style.Vorzeichenplatz = 120

        Style.Ausgewählt_Color = Brushes.Blue

        btn_triole.Text = Chr(158)
    End Sub
    ''' <summary>
    ''' Left empty so nothing is erased before OnPaint, which clears the back buffer to white and
    ''' copies it over the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(pevent As PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Draws everything into _backBuffer, sized to the client area, and copies it to the screen; the
    ''' print page reads the same buffer. Plain shapes only, so nothing needs the font "Bach". The
    ''' layout is that of NotenControl_MouseMove: a note starts at its bar's left edge plus its
    ''' sixteenths of a 4/4 bar, its head 10 px further right, and its height is
    ''' Get_Noten_Pos(Get_ZwischenRaum_Nr) below the system's top line.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim Loop1, Loop2, Loop3, Systemhöhe, Oben, Unten, x, y, Schritt, Richtung, Beginn, Hals_X, Hals_Y As Integer
        ' Staff steps of the key signature in the numbering of Get_ZwischenRaum_Nr: sharps at f'',
        ' c'', g'', d'', a', e'', h' and flats at h', e'', a', d'', g', c'', f'; f'' for instance
        ' is 3 - 7 = -4.
        Dim Kreuz_Schritte() As Integer = {-4, -1, -5, -2, 1, -3, 0}
        Dim B_Schritte() As Integer = {0, -3, 1, -2, 2, -1, 3}
        Dim Schrift As New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim Triolen_Schrift As New Font("Arial", 11, FontStyle.Italic, GraphicsUnit.Pixel)
        Dim Note As Noten_Info
        Dim Farbe As Brush
        Dim Notenstift As Pen

        If Style.Notenlinienzwischenraum = 0 Then NotenControl_Load(Me, EventArgs.Empty)
        ' Distance between the top lines of the two systems: with gap 10 and Systemzwischenraum
        ' 100 it is 4 × 10 + 100 = 140.
        Systemhöhe = 4 * Style.Notenlinienzwischenraum + Style.Systemzwischenraum
        Dim Stift As New Pen(Style.Linienfarbe, Style.Liniendicke)
        ' The buffer is rebuilt only when the client size changes; Math.Max keeps it at least 1 by
        ' 1 because Bitmap rejects a zero dimension. The print page reads this same bitmap.
        If _backBuffer Is Nothing OrElse _backBuffer.Size <> ClientSize Then _backBuffer = New Bitmap(Math.Max(ClientSize.Width, 1), Math.Max(ClientSize.Height, 1))
        Dim grf As Graphics = Graphics.FromImage(_backBuffer)
        grf.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        grf.Clear(Color.White)
        For Loop1 = 1 To 4
            ' Must match the formula in NotenControl_MouseMove, or clicks would land in other bars
            ' than drawn; (Loop1 - 1) Mod 2 picks the column and (Loop1 - 1) \ 2 the system.
            TaktX(Loop1) = New Rectangle(Style.Abstand_Links + Style.Vorzeichenplatz + ((Loop1 - 1) Mod 2) * Style.Taktgröße, Style.Abstand_Oben + ((Loop1 - 1) \ 2) * Systemhöhe - Style.Systemzwischenraum \ 2, Style.Taktgröße, Systemhöhe)
        Next Loop1

        'Systeme: fünf Linien, Taktstriche, Violinschlüssel um die g'-Linie, Vorzeichen und im ersten
        'System die Taktart; das zweite System endet mit einem Schlussstrich.
        For Loop1 = 0 To 1
            Oben = Style.Abstand_Oben + Loop1 * Systemhöhe
            Unten = Oben + 4 * Style.Notenlinienzwischenraum
            For Loop2 = 0 To 4
                ' The five lines run from the left margin to the end of bar 2, one gap apart, so
                ' clef, key and meter sit on the same staff.
                grf.DrawLine(Stift, Style.Abstand_Links, Oben + Loop2 * Style.Notenlinienzwischenraum, TaktX(2).Right, Oben + Loop2 * Style.Notenlinienzwischenraum)
            Next Loop2
            grf.DrawLine(Stift, Style.Abstand_Links, Oben, Style.Abstand_Links, Unten)
            grf.DrawLine(Stift, TaktX(1).Right, Oben, TaktX(1).Right, Unten)
            grf.DrawLine(Stift, TaktX(2).Right, Oben, TaktX(2).Right, Unten)
            If Loop1 = 1 Then grf.FillRectangle(Brushes.Black, TaktX(2).Right - 3, Oben, 4, Unten - Oben) : grf.DrawLine(Stift, TaktX(2).Right - 7, Oben, TaktX(2).Right - 7, Unten)
            x = Style.Abstand_Links + 8
            grf.DrawCurve(New Pen(Color.Black, 2), New Point() {New Point(x + 12, Oben + 30), New Point(x + 8, Oben + 26), New Point(x + 13, Oben + 21), New Point(x + 19, Oben + 29), New Point(x + 12, Oben + 37), New Point(x + 3, Oben + 30), New Point(x + 7, Oben + 17), New Point(x + 16, Oben + 3), New Point(x + 14, Oben - 8), New Point(x + 9, Oben + 2), New Point(x + 12, Oben + 22), New Point(x + 14, Oben + 46), New Point(x + 9, Oben + 51), New Point(x + 5, Oben + 46)})
            ' Math.Min caps the count at 7 so a larger Tonart_i cannot index past the step tables;
            ' each accidental sits 8 pixels right of the one before.
            For Loop2 = 1 To Math.Min(Math.Abs(Tonart_i), 7)
                If Tonart_i > 0 Then NotenControl.Vorzeichen_Zeichnen(grf, New Pen(Color.Black, 1.5F), 1, x + 30 + Loop2 * 8, Oben + Get_Noten_Pos(Kreuz_Schritte(Loop2 - 1)))
                If Tonart_i < 0 Then NotenControl.Vorzeichen_Zeichnen(grf, New Pen(Color.Black, 1.5F), 2, x + 30 + Loop2 * 8, Oben + Get_Noten_Pos(B_Schritte(Loop2 - 1)))
            Next Loop2
            ' The meter is drawn only for a two-character Takt such as 44, the first character on
            ' the upper half of the staff and the second from the middle line down; other lengths
            ' draw no meter.
            If Loop1 = 0 And Len(Takt) = 2 Then
                grf.DrawString(Takt.Substring(0, 1), Schrift, Brushes.Black, TaktX(1).X - 18, Oben - 1)
                grf.DrawString(Takt.Substring(1, 1), Schrift, Brushes.Black, TaktX(1).X - 18, Oben + 2 * Style.Notenlinienzwischenraum - 1)
            End If
        Next Loop1

        'Noten: VZ_takt hält das Vorzeichen jedes Stammtons im Takt, beginnend mit der Tonart; ein
        'Vorzeichen wird nur gezeichnet, wo die Note davon abweicht (0 zeichnet ein Auflösungszeichen).
        For Loop1 = 1 To 4
            Oben = Style.Abstand_Oben + ((Loop1 - 1) \ 2) * Systemhöhe
            ' Beginn counts the sixteenths already used in the bar, so a note sits at the bar's
            ' left edge plus its share of the width, 10 pixels in: after a quarter in bar 1, 125 +
            ' 4 × 330 / 16 = 207.5 rounds to 208, giving x 218.
            Beginn = 0
            For Loop2 = 1 To 7
                VZ_takt(Loop1, Loop2) = VZ_Gesamt(Loop2)
            Next Loop2
            For Loop2 = 1 To TPos(Loop1)
                ' Note is a copy of the structure, so Bereich is written into the array element
                ' directly.
                Note = TaktNoten(Loop1, Loop2)
                x = CInt(TaktX(Loop1).X + Beginn * TaktX(Loop1).Width / 16) + 10
                Beginn += Get_Schläge_Note(Note.Dauer)
                Schritt = Get_ZwischenRaum_Nr(Note.Oktave, Note.Tonhöhe)
                y = Oben + Get_Noten_Pos(Schritt)
                ' Stored before the hidden check, so hidden notes keep their place in Beginn and a
                ' Bereich matching the 11 by 8 head drawn at x, y - 4.
                TaktNoten(Loop1, Loop2).Bereich = New Rectangle(x, y - 4, 11, 8)
                If Note.Unsichtbar = True Then Continue For
                Farbe = Note.Farbe
                If Farbe Is Nothing Then Farbe = Style.Notenfarbe
                ' The selection colour takes precedence over the note's own colour.
                If Selektierung.X = Loop1 And Selektierung.Y = Loop2 Then Farbe = Style.Ausgewählt_Color
                Notenstift = New Pen(Farbe, 1.5F)
                'Richtung -1: Hals nach oben (rechts am Kopf), 1: nach unten (links), unter der Mittellinie oben
                Richtung = 1
                If Schritt > 0 Then Richtung = -1

                ' Ledger lines for notes beyond the staff: from step 6 outward on every second
                ' step, on the note's side of the middle line. c' (6) and a'' (-6) get one line,
                ' c''' (-8) two, d' (5) none.
                For Loop3 = 6 To Math.Abs(Schritt) Step 2
                    grf.DrawLine(Stift, x - 4, Oben + Get_Noten_Pos(Loop3 * Math.Sign(Schritt)), x + 15, Oben + Get_Noten_Pos(Loop3 * Math.Sign(Schritt)))
                Next Loop3
                ' In G major VZ_takt(bar, 4) starts at 1, so an fis draws nothing, while a later f
                ' with 0 draws a natural and sets the entry to 0 for the rest of the bar.
                If Note.Vorzeichen <> VZ_takt(Loop1, Note.Tonhöhe) Then
                    NotenControl.Vorzeichen_Zeichnen(grf, Notenstift, Note.Vorzeichen, x - 8, y)
                    VZ_takt(Loop1, Note.Tonhöhe) = Note.Vorzeichen
                End If
                ' Whole, half and dotted half (codes 1 to 3) get an open head and shorter values a
                ' filled one; only the whole note has no stem.
                If Note.Dauer <= 3 Then
                    grf.DrawEllipse(Notenstift, x, y - 4, 11, 8)
                Else
                    grf.FillEllipse(Farbe, x, y - 4, 11, 8)
                End If
                If Note.Dauer <> 1 Then
                    ' With Richtung -1 the stem stands at x + 10 and ends 30 pixels above the head
                    ' centre, with 1 it stands at x and ends 30 below. Flags start at the stem end
                    ' and slant back toward the head, one for codes 8 and above and a second for
                    ' 16.
                    Hals_X = x + 5 - 5 * Richtung
                    Hals_Y = y + 30 * Richtung
                    grf.DrawLine(Notenstift, Hals_X, y, Hals_X, Hals_Y)
                    If Note.Dauer >= 8 Then grf.DrawLine(Notenstift, Hals_X, Hals_Y, Hals_X + 7, Hals_Y - 10 * Richtung)
                    If Note.Dauer >= 16 Then grf.DrawLine(Notenstift, Hals_X, Hals_Y - 6 * Richtung, Hals_X + 7, Hals_Y - 16 * Richtung)
                End If
                ' Dot after codes 3, 5 and 9: for an odd step (a space) it is centred on the head
                ' height, for an even step (a line) it moves up 4 pixels into the space above.
                If Note.Dauer = 3 Or Note.Dauer = 5 Or Note.Dauer = 9 Then grf.FillEllipse(Farbe, x + 14, y - 2 - 4 * (1 - Math.Abs(Schritt Mod 2)), 4, 4)
                'Haltebogen zur nächsten Note, von der letzten bis zum Taktende
                If Note.Haltebogen = True Then
                    ' Beginn already includes this note's length, so it marks where the next note
                    ' starts; the arc runs from this head to that point, or to 2 pixels before the
                    ' bar end for the last note. Start angle 0 (Richtung -1) draws the lower half
                    ' of the ellipse below the head, 180 the upper half above it.
                    Hals_X = TaktX(Loop1).Right - 2
                    If Loop2 < TPos(Loop1) Then Hals_X = CInt(TaktX(Loop1).X + Beginn * TaktX(Loop1).Width / 16) + 10
                    grf.DrawArc(Notenstift, x + 6, y - 4 - 6 * Richtung, Math.Max(Hals_X - x, 4), 8, 90 + 90 * Richtung, 180)
                End If
                'Triole: die 3 steht über der folgenden (mittleren) Note, jenseits der Hälse
                If Note.Triole = True Then grf.DrawString("3", Triolen_Schrift, Farbe, CInt(TaktX(Loop1).X + Beginn * TaktX(Loop1).Width / 16) + 12, y + 38 * Richtung - 6)
            Next Loop2
        Next Loop1

        'Tonhöhe unter der Maus, wo ein Klick schreiben würde
        For Loop1 = 1 To 4
            ' The bar rectangles do not overlap, so the preview head is drawn at most once, at the
            ' snapped pitch from NotenControl_MouseMove.
            If TaktX(Loop1).Contains(Mausposition) Then grf.DrawEllipse(Pens.Gray, Snipp_In.X - 5, Snipp_In.Y - 4, 11, 8)
        Next Loop1

        ' Only the Graphics made from the buffer is disposed; the bitmap stays for the next paint
        ' and for printing.
        grf.Dispose()
        e.Graphics.DrawImage(_backBuffer, 0, 0)
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Converts name and octave to a staff step from the middle line h', positive downward: each
    ''' name counts 7 minus its number and each octave above 0 subtracts 7. So c' is 6, e' 4 (bottom
    ''' line), h' 0 and g'' 2 - 7 = -5; an unknown name counts like h.
    ''' </summary>
    Private Function Get_ZwischenRaum_Nr(Oktave As Integer, Tonnummer As Integer) As Integer
        Dim nr As Integer = 0

        If Tonnummer = 1 Then nr = 6
        If Tonnummer = 2 Then nr = 5
        If Tonnummer = 3 Then nr = 4
        If Tonnummer = 4 Then nr = 3
        If Tonnummer = 5 Then nr = 2
        If Tonnummer = 6 Then nr = 1
        If Tonnummer = 7 Then nr = 0

        nr = nr - Oktave * 7

        Return nr
    End Function
    ''' <summary>
    ''' Length of a duration code in sixteenths; 5 (dotted quarter) is 6 and 16 is 1. Codes not
    ''' listed give 0 and take no room in the bar.
    ''' </summary>
    Private Function Get_Schläge_Note(Notendauer As Integer) As Integer
        Dim Schläge As Integer = 0

        If Notendauer = 1 Then Schläge = 16
        If Notendauer = 2 Then Schläge = 8
        If Notendauer = 3 Then Schläge = 12
        If Notendauer = 4 Then Schläge = 4
        If Notendauer = 5 Then Schläge = 6
        If Notendauer = 8 Then Schläge = 2
        If Notendauer = 9 Then Schläge = 3
        If Notendauer = 16 Then Schläge = 1

        Return Schläge
    End Function
    ''' <summary>
    ''' Returns a fixed vertical offset for a symbol code and 0 for any other code.
    ''' </summary>
    Private Function Get_Symbol_Pos(Symboltyp As String) As Integer
        Dim ret As Integer = 0
        If Symboltyp = "vs" Then ret = -19
        If Symboltyp = "bs" Then ret = -10
        If Symboltyp = "#" Then ret = -21
        If Symboltyp = "az" Then ret = -21
        If Symboltyp = "b" Then ret = -25
        If Symboltyp = "ho" Then ret = -33
        If Symboltyp = "hu" Then ret = -13
        If Symboltyp = "kh" Then ret = -33

        Return ret
    End Function
    ''' <summary>
    ''' Pixel offset of a staff step from the top line: the middle line lies two gaps down and each
    ''' step is half a gap, so with gap 10 step 0 gives 20, step 6 gives 50 and step -5 gives -5.
    ''' The half gap is a Double, so the sum is rounded back to Integer.
    ''' </summary>
    Private Function Get_Noten_Pos(Linie_Ab_Mitte As Integer) As Integer
        Dim ret As Integer = Style.Notenlinienzwischenraum * 2
        ret = ret + (Linie_Ab_Mitte * (Style.Notenlinienzwischenraum / 2))

        Return ret
    End Function

    ''' <summary>
    ''' Inserts a note with the current Sel_Note length at position Stelle of a bar. Any Stelle past
    ''' the count appends at TPos + 1; otherwise notes from Stelle on move up one slot, so with two
    ''' notes and Stelle 1 slot 3 takes note 2, slot 2 takes note 1 and the new note goes into slot
    ''' 1.
    ''' </summary>
    Public Sub Add_Note(ByVal TaktNr As Integer, ByVal Stelle As Integer, ByVal Tonnummer As Integer, ByVal OktavNr As Integer, Vorzeichen As Integer)
        Dim Loop1 As Integer

        If Stelle > TPos(TaktNr) Then
            TPos(TaktNr) += 1
            TaktNoten(TaktNr, TPos(TaktNr)).Dauer = Sel_Note
            TaktNoten(TaktNr, TPos(TaktNr)).Farbe = Brushes.Black
            TaktNoten(TaktNr, TPos(TaktNr)).Unsichtbar = False
            TaktNoten(TaktNr, TPos(TaktNr)).Oktave = OktavNr
            TaktNoten(TaktNr, TPos(TaktNr)).Tonhöhe = Tonnummer
            TaktNoten(TaktNr, TPos(TaktNr)).Vorzeichen = Vorzeichen
            TaktNoten(TaktNr, TPos(TaktNr)).Haltebogen = False
            TaktNoten(TaktNr, TPos(TaktNr)).Triole = False
        Else
            TPos(TaktNr) += 1
            ' Runs from the top down so each note is copied before its own slot is overwritten.
            For Loop1 = TPos(TaktNr) To Stelle + 1 Step -1
                TaktNoten(TaktNr, Loop1) = TaktNoten(TaktNr, Loop1 - 1)
            Next Loop1

            TaktNoten(TaktNr, Stelle).Dauer = Sel_Note
            TaktNoten(TaktNr, Stelle).Farbe = Brushes.Black
            TaktNoten(TaktNr, Stelle).Unsichtbar = False
            TaktNoten(TaktNr, Stelle).Oktave = OktavNr
            TaktNoten(TaktNr, Stelle).Tonhöhe = Tonnummer
            TaktNoten(TaktNr, Stelle).Vorzeichen = Vorzeichen
        End If

        Me.Refresh()
    End Sub


    Private Sub NotenControl_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick

    End Sub

    ''' <summary>
    ''' Keeps what lies under the mouse for Paint and NotenControl_MouseDown. The four bars lie two
    ''' per system, each Taktgröße wide, from Abstand_Links + Vorzeichenplatz; the second system
    ''' lies four gaps plus Systemzwischenraum lower, and a bar reaches half a Systemzwischenraum
    ''' above and below its staff. The staff step counts as in Get_Noten_Pos (treble clef, middle
    ''' line h') and gives Sel_Ton and Sel_Okt in the numbering of Get_ZwischenRaum_Nr.
    ''' </summary>
    Private Sub NotenControl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim Loop1, Schritt, Systemhöhe As Integer

        ' Load runs only once the control is shown; until then Style is empty.
        If Style.Notenlinienzwischenraum = 0 Then NotenControl_Load(Me, EventArgs.Empty)
        Systemhöhe = 4 * Style.Notenlinienzwischenraum + Style.Systemzwischenraum
        Mausposition = e.Location
        ' Rebuilt here too, so hit-testing works even before the first paint.
        For Loop1 = 1 To 4
            TaktX(Loop1) = New Rectangle(Style.Abstand_Links + Style.Vorzeichenplatz + ((Loop1 - 1) Mod 2) * Style.Taktgröße, Style.Abstand_Oben + ((Loop1 - 1) \ 2) * Systemhöhe - Style.Systemzwischenraum \ 2, Style.Taktgröße, Systemhöhe)
        Next Loop1

        Sel_Sys = 1
        ' Bar 3's top edge lies half a Systemzwischenraum above system 2, so the split between the
        ' systems is midway between them.
        If e.Y >= TaktX(3).Y Then Sel_Sys = 2
        ' Distance from the middle line in half gaps, rounded to the nearest step: with the Load
        ' values y 152 in system 1 gives (152 - 100 - 20) / 5 = 6.4, so step 6.
        Schritt = CInt((e.Y - Style.Abstand_Oben - (Sel_Sys - 1) * Systemhöhe - 2 * Style.Notenlinienzwischenraum) / (Style.Notenlinienzwischenraum / 2))
        ' Inverts Get_ZwischenRaum_Nr: the double Mod keeps the remainder within 0 to 6 for
        ' negative steps, and the octave follows from 7 - Ton - step. Step 6 gives Ton 1, octave 0
        ' (c'); step -5 gives Ton 5, octave 1 (g''); step 7 gives Ton 7, octave -1 (h).
        Sel_Ton = 7 - ((Schritt Mod 7) + 7) Mod 7
        Sel_Okt = (7 - Sel_Ton - Schritt) \ 7
        ' The preview keeps the mouse x but snaps y to the staff position of the step.
        Snipp_In = New Point(e.X, Style.Abstand_Oben + (Sel_Sys - 1) * Systemhöhe + Get_Noten_Pos(Schritt))
        ' The label shows the pitch together with the toolbar accidental, as a click would write
        ' it.
        lbl_note.Text = Get_Ton_Name(Sel_Ton, Sel_Okt, VZ)

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Left button only. In the bar under the mouse the notes follow one another from the bar's left
    ''' edge, each as wide as its sixteenths of a 4/4 bar, the meter Load sets. A click on a note at
    ''' its own pitch selects it for Delete_Note, tie and triplet; a click elsewhere on a note writes
    ''' the chosen length, the pitch under the mouse and the toolbar accidental before it, and a
    ''' click behind the last note appends.
    ''' </summary>
    Private Sub NotenControl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim Loop1, Loop2, Stelle, Beginn As Integer

        If e.Button <> MouseButtons.Left Then Exit Sub
        ' Works out the position afresh, so a click needs no mouse move before it.
        NotenControl_MouseMove(sender, e)
        ' The first note whose end lies right of the click becomes Stelle, and TPos + 1 when the
        ' click is past the last note. With a quarter and a half in bar 1, a click at x 250 is
        ' past the quarter's end 207.5 and before the half's end 372.5, so Stelle is 2.
        For Loop1 = 1 To 4
            If TaktX(Loop1).Contains(e.Location) Then
                Beginn = 0
                Stelle = TPos(Loop1) + 1
                For Loop2 = 1 To TPos(Loop1)
                    Beginn += Get_Schläge_Note(TaktNoten(Loop1, Loop2).Dauer)
                    If e.X < TaktX(Loop1).X + Beginn * TaktX(Loop1).Width / 16 Then Stelle = Loop2 : Exit For
                Next Loop2

                ' Any click inside a bar drops the previous selection; a note is selected when its
                ' name and octave equal the pitch under the mouse, its accidental is not compared.
                Selektierung = Nothing
                If Stelle <= TPos(Loop1) AndAlso TaktNoten(Loop1, Stelle).Tonhöhe = Sel_Ton And TaktNoten(Loop1, Stelle).Oktave = Sel_Okt Then
                    Selektierung = New Point(Loop1, Stelle)
                Else
                    Add_Note(Loop1, Stelle, Sel_Ton, Sel_Okt, VZ)
                End If
            End If
        Next Loop1

        Me.Refresh()
    End Sub
    ''' <summary>
    ''' German note name with octave marks: sharp appends is, flat turns h into b, e and a into es
    ''' and as, and other names gain es; octave 0 adds one apostrophe, 1 adds two, any other none.
    ''' Ton 3, flat, octave 0 gives es'; Ton 7, sharp, octave 1 gives his''.
    ''' </summary>
    Private Function Get_Ton_Name(Tonnummer As Integer, Oktave As Integer, Vorzeichen As Integer) As String
        Dim Tonname As String = ""

        If Tonnummer = 1 Then Tonname = "c"
        If Tonnummer = 2 Then Tonname = "d"
        If Tonnummer = 3 Then Tonname = "e"
        If Tonnummer = 4 Then Tonname = "f"
        If Tonnummer = 5 Then Tonname = "g"
        If Tonnummer = 6 Then Tonname = "a"
        If Tonnummer = 7 Then Tonname = "h"

        If Vorzeichen = 1 Then Tonname = Tonname + "is"
        If Vorzeichen = 2 And Tonnummer = 7 Then
            Tonname = "b"
        ElseIf Vorzeichen = 2 And (Tonnummer = 3 Or Tonnummer = 6) Then
            Tonname = Tonname + "s"
        ElseIf Vorzeichen = 2 And Tonnummer <> 7 Then
            Tonname = Tonname + "es"
        End If

        If Not (Oktave = -1) Then
            If Oktave = 0 Then
                Tonname = Tonname + "'"
            ElseIf Oktave = 1 Then
                Tonname = Tonname + "''"
            End If
        End If

        Return Tonname
    End Function


    Private Sub btn_ganze_Click(sender As Object, e As EventArgs) Handles btn_ganze.Click
        Sel_Note = 1
        btn_ganze.Checked = True
        btn_halbe.Checked = False
        btn_viertel.Checked = False
        btn_achtel.Checked = False
        btn_sechzehntel.Checked = False
    End Sub

    Private Sub btn_halbe_Click(sender As Object, e As EventArgs) Handles btn_halbe.Click
        Sel_Note = 2
        ' With the dot active the half becomes code 3; quarter and eighth follow with 5 and 9,
        ' while whole and sixteenth have no dotted code and ignore the dot.
        If Sel_Punktierung = True Then Sel_Note = 3

        btn_ganze.Checked = False
        btn_halbe.Checked = True
        btn_viertel.Checked = False
        btn_achtel.Checked = False
        btn_sechzehntel.Checked = False
    End Sub

    Private Sub btn_viertel_Click(sender As Object, e As EventArgs) Handles btn_viertel.Click
        Sel_Note = 4
        If Sel_Punktierung = True Then Sel_Note = 5

        btn_ganze.Checked = False
        btn_halbe.Checked = False
        btn_viertel.Checked = True
        btn_achtel.Checked = False
        btn_sechzehntel.Checked = False
    End Sub

    Private Sub btn_achtel_Click(sender As Object, e As EventArgs) Handles btn_achtel.Click
        Sel_Note = 8
        If Sel_Punktierung = True Then Sel_Note = 9

        btn_ganze.Checked = False
        btn_halbe.Checked = False
        btn_viertel.Checked = False
        btn_achtel.Checked = True
        btn_sechzehntel.Checked = False
    End Sub

    Private Sub btn_sechzehntel_Click(sender As Object, e As EventArgs) Handles btn_sechzehntel.Click
        Sel_Note = 16

        btn_ganze.Checked = False
        btn_halbe.Checked = False
        btn_viertel.Checked = False
        btn_achtel.Checked = False
        btn_sechzehntel.Checked = True
    End Sub


    ''' <summary>
    ''' Toggles the dot and moves a current half, quarter or eighth to its dotted code and back, so
    ''' 4 becomes 5 and 5 returns to 4; codes 1 and 16 stay while only the flag changes.
    ''' </summary>
    Private Sub btn_punktierung_Click(sender As Object, e As EventArgs) Handles btn_punktierung.Click
        If Sel_Punktierung = True Then
            If Sel_Note = 3 Or Sel_Note = 5 Or Sel_Note = 9 Then Sel_Note -= 1
            btn_punktierung.Checked = False
            Sel_Punktierung = False
        Else
            btn_punktierung.Checked = True
            Sel_Punktierung = True

            If Sel_Note = 2 Or Sel_Note = 4 Or Sel_Note = 8 Then Sel_Note += 1
        End If
    End Sub


    ''' <summary>
    ''' Flat and sharp exclude each other: checking one clears the other, and VZ becomes 2 for flat,
    ''' 1 for sharp and 0 when neither is checked.
    ''' </summary>
    Private Sub btn_b_Click(sender As Object, e As EventArgs) Handles btn_b.Click
        btn_b.Checked = Not btn_b.Checked
        btn_kreuz.Checked = False
        If btn_b.Checked = True Then
            VZ = 2
        Else
            VZ = 0
        End If
    End Sub

    Private Sub btn_kreuz_Click(sender As Object, e As EventArgs) Handles btn_kreuz.Click
        btn_b.Checked = False
        btn_kreuz.Checked = Not btn_kreuz.Checked
        If btn_kreuz.Checked = True Then
            VZ = 1
        Else
            VZ = 0
        End If
    End Sub

    Private Sub ToolStripButton10_Click(sender As Object, e As EventArgs) Handles ToolStripButton10.Click
        ' Deletes the selected note through Delete_Note, then clears the checked state of the
        ' length buttons.
        Delete_Note()
        btn_ganze.Checked = False
        btn_halbe.Checked = False
        btn_viertel.Checked = False
        btn_achtel.Checked = False
        btn_sechzehntel.Checked = False
    End Sub

    ''' <summary>
    ''' Empties all four bars by zeroing their counts; the note data stays in TaktNoten but lies
    ''' above every count, so nothing draws or hit-tests it.
    ''' </summary>
    Private Sub ToolStripButton11_Click(sender As Object, e As EventArgs) Handles ToolStripButton11.Click
        If MsgBox("Wollen Sie wirklich alle Noten löschen?", vbYesNo + vbQuestion, "Noteneingabe") = MsgBoxResult.Yes Then
            TPos(1) = 0
            TPos(2) = 0
            TPos(3) = 0
            TPos(4) = 0

            Me.Refresh()
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' Toggles the tie flag of the selected note; OnPaint draws the arc from it to the next
        ' note or to the bar end.
        If Selektierung = Nothing Then MsgBox("Bitte vorher die Note auswählen, bei der ein Haltebogen erstellt werden soll..", vbOKOnly + vbCritical, "Noteneingabe") : Exit Sub

        TaktNoten(Selektierung.X, Selektierung.Y).Haltebogen = Not TaktNoten(Selektierung.X, Selektierung.Y).Haltebogen

        Me.Refresh()
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        mel_Starten()
    End Sub

    Private Sub btn_triole_Click(sender As Object, e As EventArgs) Handles btn_triole.Click
        If Selektierung = Nothing Then MsgBox("Bitte vorher die Note auswählen, bei der die Triole beginnen soll.", vbOKOnly + vbCritical, "Noteneingabe") : Exit Sub

        TaktNoten(Selektierung.X, Selektierung.Y).Triole = Not TaktNoten(Selektierung.X, Selektierung.Y).Triole     'Umkehren, d.h. aus false wird true und umgekehrt
        Me.Refresh()
    End Sub

    Private Sub btn_drucken_Click(sender As Object, e As EventArgs) Handles btn_drucken.Click
        If Drucker_Installiert() = False Then MsgBox("Auf diesem Computer ist kein Drucker installiert. Diese Funktion kann nur verwendet werden, wenn an Ihrem Computer ein Drucker angeschlossen und installiert ist.", vbOKOnly + vbInformation) : Exit Sub

        ' Margins are in hundredths of an inch, so 50 is half an inch on each side; printing
        ' starts only when the dialog returns OK.
        PrintDocument1.DefaultPageSettings.Margins.Top = 50
        PrintDocument1.DefaultPageSettings.Margins.Right = 50
        PrintDocument1.DefaultPageSettings.Margins.Bottom = 50
        PrintDocument1.DefaultPageSettings.Margins.Left = 50
        PrintDocument1.DocumentName = "SyleLin - Melodiediktat"

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then PrintDocument1.Print()
    End Sub

    ''' <summary>
    ''' Prints a heading, the key and first note of the loaded melody, the screen image scaled to
    ''' the margin width and two vertical lines of side text at the left edge. It reads _backBuffer,
    ''' which OnPaint creates, so the control must have been painted before printing.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim PerkussionsFont As New Font("Arial", 6)     'Bollnotenfont
        Dim SolidBrush As Brush = Brushes.Black         'Standartnotenfarbe

        Dim StrForm As New StringFormat
        Dim grf As System.Drawing.Graphics = e.Graphics
        Dim Ueberschrift_font As New Font("Arial", 16, FontStyle.Bold)
        Dim Unterschrift_font As New Font("Arial", 12, FontStyle.Italic)

        'Überschrift drucken:
        grf.DrawString("Melodiediktat (einstimmig)", Ueberschrift_font, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top)

        'Infos zum Melodiediktat drucken:
        grf.DrawString("Tonart: " & Get_Tonart() & " / Erster Ton: " & Get_Anfangston(), Unterschrift_font, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + 30)

        'Noten drucken:
        Dim ph As Single = CType(e.MarginBounds.Width / _backBuffer.Width, Single)
        ' The height uses the same factor as the width to keep the aspect ratio: an 800 by 400
        ' buffer printed 650 wide gives a factor of 0.8125 and a height of 325.
        grf.DrawImage(_backBuffer, e.MarginBounds.Left, e.MarginBounds.Top + 100, e.MarginBounds.Width, _backBuffer.Height * ph)

        'Infos links am Seitenrand drucken
        StrForm.FormatFlags = StringFormatFlags.DirectionVertical   'Text wird vertikal ausgerichtet
        ' Both strings are laid out vertically through StringFormatFlags.DirectionVertical,
        ' starting 300 units above the margin height, the first 10 units right of the second.
        grf.DrawString(Get_Print_SideText()(0) & "Melodiediktat", PerkussionsFont, SolidBrush, e.PageSettings.PrintableArea.Left + 10, e.MarginBounds.Height - 300, StrForm)
        grf.DrawString(Get_Print_SideText()(1), PerkussionsFont, SolidBrush, e.PageSettings.PrintableArea.Left, e.MarginBounds.Height - 300, StrForm)

        ' Fonts and the StringFormat made here are disposed; the page Graphics belongs to the
        ' print event and is left to it.
        PerkussionsFont.Dispose()
        Ueberschrift_font.Dispose()
        Unterschrift_font.Dispose()
        StrForm.Dispose()
    End Sub
End Class
