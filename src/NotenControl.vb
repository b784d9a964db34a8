' Lets a user enter notes with the mouse into four bars, laid out two per treble staff on two
' staves, in one or two voices, and draws them with plain GDI+ shapes into a back buffer that is
' also used for printing. Notes live in TaktNoten, indexed by bar, position and voice, and TPos
' holds how many notes each bar and voice has. Every edit (Add_Note, Delete_Note, triplet toggle,
' clear) is followed by Taktgröße_Neu_Berechnen and a refresh, because the horizontal layout in
' OnPaint and NotenControl_MouseDown divides by the Takt_Dauer it computes. NotenControl_MouseMove
' turns the mouse height into a pitch, and NotenControl_MouseDown then selects or inserts at that
' pitch. Daten_Laden or Load_NC_Noten set metre, key and mode first; the check and solution
' buttons hand the arrays to other modules and keep a snapshot for restoring.
Imports System.Drawing.Drawing2D

Public Class NotenControl

#Region "User Defined Types"

    ''' <summary>
    ''' One note. Tonhöhe runs 1 to 7 for c to h. Oktave 0 is the octave from c' to h', with −1 and
    ''' −2 lower and 1 higher. Vorzeichen is 0 none, 1 sharp, 2 flat. Dauer is a length code: 1
    ''' whole, 2 half, 4 quarter, 8 eighth, 16 sixteenth; plus one for dotted, plus two for triplet.
    ''' OnPaint rewrites Bereich as the head's rectangle on every paint, a Farbe of Nothing falls
    ''' back to the style colour, and Triole marks the first note of a triplet group.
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
        Dim Triole As Boolean
    End Structure

    Public Structure Noten_Pos_Info
        Dim Index As Integer
        Dim Vorzeichen As Boolean
    End Structure

    ''' <summary>
    ''' Layout and colours in pixels for OnPaint and NotenControl_MouseMove; a
    ''' Notenlinienzwischenraum of zero is how those methods recognise that NotenControl_Load has
    ''' not filled it yet.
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

    ''' <summary>
    ''' Glyph codes, one per symbol, assigned in NotenControl_Load; the drawing in OnPaint does not
    ''' read them.
    ''' </summary>
    Structure Zeichensatz_info
        Dim Violinschlüssel As Char
        Dim Bassschlüssel As Char
        Dim Tenorschlüssel As Char
        Dim Ganze As Char
        Dim Halbe_o As Char
        Dim Viertel_o As Char
        Dim Achtel_o As Char
        Dim Sechzehntel_o As Char
        Dim Zweiunddreißigstel_o As Char
        Dim Halbe_u As Char
        Dim Viertel_u As Char
        Dim Achtel_u As Char
        Dim Sechzehntel_u As Char
        Dim Zweiunddreißigstel_u As Char
        Dim Punkt As Char
        Dim Kreuz As Char
        Dim b As Char
        Dim Auflösungszeichen As Char
        Dim zwei_o As Char
        Dim zwei_u As Char
        Dim drei_o As Char
        Dim vier_o As Char
        Dim vier_u As Char
        Dim sechs_o As Char
        Dim acht_u As Char
    End Structure

#End Region

#Region "Properties"

    ''' <summary>
    ''' Only the control's own background; OnPaint clears its whole buffer to white, so the staff
    ''' area stays white whatever this is set to.
    ''' </summary>
    Public Property Hintergrundfarbe() As Color
        Get
            Return Me.BackColor
        End Get
        Set(ByVal value As Color)
            Me.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Reads true only for FixedSingle, so a Fixed3D border reads as false and is replaced by None
    ''' or FixedSingle on the next set.
    ''' </summary>
    Public Property Rahmen() As Boolean
        Get
            If (Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle) Then
                Return True
            Else : Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If (value = True) Then
                Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            Else
                Me.BorderStyle = Windows.Forms.BorderStyle.None
            End If
        End Set
    End Property


#End Region

#Region "Public Variables"

    ''' <summary>
    ''' Shared with the modules that check and solve. The first index is bar 1 to 4, the second is
    ''' position 1 to the TPos of that bar and voice, and the third is voice 1 or 2; index 0 of each
    ''' is left unused. Load_NC_Noten and the solution toggle assign a different array to this
    ''' field, so a reference taken earlier no longer points at the control's notes afterwards.
    ''' </summary>
    Public TaktNoten(4, 100, 2) As Noten_Info
    ''' <summary>
    ''' Note count per bar and voice. Entries in TaktNoten past this count are ignored, which is why
    ''' zeroing only these counts clears the bars.
    ''' </summary>
    Public TPos(4, 2) As Integer
    ''' <summary>
    ''' Voice that input, deletion, ties and triplets act on; the voice buttons and Daten_Laden set
    ''' it.
    ''' </summary>
    Public Aktuelle_Stimme As Integer = 0
#End Region

#Region "Definition of Variables"

    ''' <summary>
    ''' Snapshot of TaktNoten and TPos taken when the check button runs, restored when the solution
    ''' toggle is switched off.
    ''' </summary>
    Private b_taktnoten(,,) As Noten_Info
    Private b_tpos(,) As Integer
    ''' <summary>
    ''' Metre as two digits, numerator then denominator, for example "34"; OnPaint draws it only
    ''' when it has exactly two characters, and Taktgröße_Neu_Berechnen maps it to a bar length.
    ''' </summary>
    Private Takt As String
    Private Schlüssel As Integer
    Private Editierbar_i As Boolean
    Private Tonart_i As Integer
    Private Tongeschlecht_i As Integer
    Private Viertakte As Boolean = True
    Private Notenlinienabstand As Integer = 5
    Private Taktgröße As Integer = 100
    ''' <summary>
    ''' Kept between paints and read by PrintDocument1_PrintPage; recreated whenever the client size
    ''' changes.
    ''' </summary>
    Private _backBuffer As Bitmap
    ''' <summary>
    ''' Layout and hit rectangle of each bar, index 1 to 4, rebuilt from Style by OnPaint and
    ''' NotenControl_MouseMove.
    ''' </summary>
    Private TaktX(4) As Rectangle
    ''' <summary>
    ''' Selected note as X = bar and Y = position, with zero size; a rectangle with all fields zero
    ''' means nothing is selected. The voice is not stored, so every action on the selection uses
    ''' Aktuelle_Stimme.
    ''' </summary>
    Private Selektierung As New Rectangle
    ''' <summary>
    ''' Where the hover outline is drawn: the mouse X and the y of the nearest staff step.
    ''' </summary>
    Private Snipp_In As New Point
    Private Sel_Punktierung As Boolean = False
    Private Zeichensatz As Zeichensatz_info
    Private RD As Boolean = False
    ''' <summary>
    ''' Length code given to the next inserted note, set by the duration buttons and the dot toggle.
    ''' </summary>
    Private Sel_Note As Integer = 0
    Private Sel_Okt As Integer = 0
    Private Sel_Ton As Integer = 0
    Private Sel_Sys As Integer = 0
    ''' <summary>
    ''' Key accidentals per letter, index 1 (c) to 7 (h), in Vorzeichen codes; filled by Set_Tonart.
    ''' </summary>
    Private VZ_Gesamt(7) As Byte
    ''' <summary>
    ''' Per-bar working copy that OnPaint uses to track which accidentals are already in force.
    ''' </summary>
    Private VZ_takt(4, 7) As Byte
    Private Zweistimmig As Boolean = False
    ''' <summary>
    ''' Accidental the toolbar gives new notes: 0 none, 1 sharp, 2 flat.
    ''' </summary>
    Private VZ As Integer = 0
    Private Mausposition As New Point
    ''' <summary>
    ''' Limit per bar and voice; a negative value turns the check in Add_Note off.
    ''' </summary>
    Private Maximale_Notenzahl As Integer = 50
    Private Aktuelle_Aufgabe As Integer = 0
    ''' <summary>
    ''' Length of each bar in sixteenths, used to scale horizontal positions; index 0 is unused.
    ''' </summary>
    Private Takt_Dauer(4) As Single
    Private Style As Style_Info
#End Region

    ''' <summary>
    ''' The two mouse handlers have no Handles clause and are connected here; without these lines
    ''' the control gets neither hover nor input.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.MouseDown, AddressOf NotenControl_MouseDown
        AddHandler Me.MouseMove, AddressOf NotenControl_MouseMove
    End Sub

#Region "Private Functions"
    ''' <summary>
    ''' Only exercise 12 has settings here: it leaves the whole note as the only length button and
    ''' preselects it. Any other number changes nothing, so the buttons keep their previous state.
    ''' </summary>
    Private Sub Load_Aufgaben_Einstellungen()
        If Aktuelle_Aufgabe = 12 Then
            btn_ganze.Enabled = True
            btn_halbe.Enabled = False
            btn_viertel.Enabled = False
            btn_achtel.Enabled = False
            btn_sechzehntel.Enabled = False
            btn_punktierung.Enabled = False
            btn_triole.Enabled = False
            btn_haltebogen.Enabled = False
            Sel_Note = 1
            btn_ganze.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Removes the selected note of the current voice by moving each later note one place left and
    ''' lowering the count. For example, with four notes and note 2 selected, notes 3 and 4 move to
    ''' 2 and 3 and the count becomes 3. A selection beyond the count changes no notes but is still
    ''' cleared.
    ''' </summary>
    Private Sub Delete_Note()
        If Selektierung = Nothing Then
            MsgBox(Übersetzen(513), MsgBoxStyle.Critical, Übersetzen(514))
            Exit Sub
        End If
        If TPos(Selektierung.X, Aktuelle_Stimme) > Selektierung.Y Then
            For i As Integer = Selektierung.Y To TPos(Selektierung.X, Aktuelle_Stimme) - 1
                TaktNoten(Selektierung.X, i, Aktuelle_Stimme) = TaktNoten(Selektierung.X, i + 1, Aktuelle_Stimme)
            Next
            TPos(Selektierung.X, Aktuelle_Stimme) = TPos(Selektierung.X, Aktuelle_Stimme) - 1
        ElseIf TPos(Selektierung.X, Aktuelle_Stimme) = Selektierung.Y Then
            TPos(Selektierung.X, Aktuelle_Stimme) = TPos(Selektierung.X, Aktuelle_Stimme) - 1
        End If
        Selektierung = New Rectangle
        Taktgröße_Neu_Berechnen()
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Tonart counts sharps when positive and flats when negative, from −7 to 7; any other value,
    ''' like 0, leaves every letter natural. Sharps are added in the order f, c, g, d, a, e, h and
    ''' flats in the order h, e, a, d, g, c, f. So 2 sets VZ_Gesamt(4) and (1) to 1 (f and c sharp),
    ''' and −3 flattens e, a and h.
    ''' </summary>
    Private Sub Set_Tonart(ByVal Tonart As Integer)
        Tonart_i = Tonart
        ' Reset first, because each branch below sets only the letters that carry an accidental.
        For i As Integer = 1 To 7
            VZ_Gesamt(i) = 0
        Next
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
    ''' Ctrl+Delete clears every bar of both voices after a yes answer, and Delete alone removes the
    ''' selected note. Each works only while its toolbar button is both enabled and visible, so
    ''' hiding a button also disables its key.
    ''' </summary>
    Private Sub NotenControl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Delete And e.Control = True And Me.ToolStripButton11.Enabled = True And Me.ToolStripButton11.Visible = True Then
            If MsgBox(Übersetzen(515), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Übersetzen(514)) = MsgBoxResult.Yes Then
                ' Only the counts are zeroed; the note data stay in TaktNoten and are overwritten
                ' by later inserts.
                TPos(1, 1) = 0
                TPos(2, 1) = 0
                TPos(3, 1) = 0
                TPos(4, 1) = 0
                TPos(1, 2) = 0
                TPos(2, 2) = 0
                TPos(3, 2) = 0
                TPos(4, 2) = 0
                Taktgröße_Neu_Berechnen()
                Me.Refresh()
            End If
        ElseIf e.KeyCode = Keys.Delete And Me.ToolStripButton10.Enabled = True And Me.ToolStripButton10.Visible = True Then
            Delete_Note()
        End If
    End Sub
    ''' <summary>
    ''' Sets the translated button texts, the icons from frm_main's image list, the glyph codes and
    ''' the Style layout. Because the paint and mouse code also call it, it can run more than once;
    ''' every step in it only assigns values.
    ''' </summary>
    Private Sub NotenControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ToolStripButton10.Text = Übersetzen(517)
        Me.ToolStripButton11.Text = Übersetzen(518)
        Me.btn_auflösung.Text = Übersetzen(521)
        Me.ToolStripButton13.Text = Übersetzen(520)
        Me.btn_drucken.Text = Übersetzen(523)
        Me.ToolStripButton14.Text = Übersetzen(524)
        Schlüssel = 0
        Viertakte = True
        Me.ToolStripButton10.Image = frm_main.main_imagelist.Images("cross-script.png")
        Me.ToolStripButton11.Image = frm_main.main_imagelist.Images("cross-script.png")
        Me.ToolStripButton13.Image = frm_main.main_imagelist.Images("pencil.png")
        Me.btn_auflösung.Image = frm_main.main_imagelist.Images("tick.png")
        Me.btn_drucken.Image = frm_main.main_imagelist.Images("printer.png")
        Me.ToolStripButton14.Image = frm_main.main_imagelist.Images("question.png")
        Zeichensatz.Ganze = "¬"c
        Zeichensatz.Halbe_o = "°"c
        Zeichensatz.Halbe_u = Chr(129)
        Zeichensatz.Viertel_o = "±"c
        Zeichensatz.Achtel_o = "Ä"c
        Zeichensatz.Achtel_u = Chr(131)
        Zeichensatz.Sechzehntel_o = "Å"c
        Zeichensatz.Sechzehntel_u = Chr(132)
        Zeichensatz.Zweiunddreißigstel_o = "Æ"c
        Zeichensatz.Zweiunddreißigstel_u = Chr(133)
        Zeichensatz.Punkt = "."c
        Zeichensatz.Violinschlüssel = "¥"c
        Zeichensatz.Bassschlüssel = "¨"c
        Zeichensatz.Tenorschlüssel = "ª"c
        Zeichensatz.zwei_o = Chr(178)
        Zeichensatz.zwei_u = Chr(189)
        Zeichensatz.vier_o = Chr(166)
        Zeichensatz.vier_u = Chr(188)
        Zeichensatz.drei_o = Chr(179)
        Zeichensatz.sechs_o = Chr(254)
        Zeichensatz.acht_u = Chr(190)
        Zeichensatz.Kreuz = "#"c
        Zeichensatz.b = "@"c
        Zeichensatz.Auflösungszeichen = "$"c
        ' With the empty OnPaintBackground, this makes OnPaint the only drawing, and the
        ' background is not erased before each paint.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.ToolStrip1.Cursor = Cursors.Arrow
        ' With these values bars 1 and 2 start at x = 5 + 120 = 125 and 455 and end at 785. A
        ' system is 4 × 10 + 100 = 140 px high, so the first staff's top line is at y = 100 and
        ' the second's at 240.
        Style.Abstand_Links = 5
        Style.Abstand_Oben = 100
        Style.Liniendicke = 1
        Style.Linienfarbe = Color.FromArgb(80, 80, 80)
        Style.Notenfarbe = Brushes.Black
        Style.Notenlinienzwischenraum = 10
        Style.Taktgröße = 330
        Style.Systemzwischenraum = 100
        Style.Vorzeichenplatz = 120
        Style.Ausgewählt_Color = Brushes.Blue
        Me.btn_triole.Text = Chr(158)
    End Sub
    ''' <summary>
    ''' Left empty: OnPaint covers the whole client area from the buffer, so erasing first would
    ''' only make the control flicker.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Draws everything into _backBuffer, sized to the client area, and copies it to the screen; the
    ''' print page reads the same buffer. Plain shapes only, so nothing needs the font "Bach". The
    ''' layout is that of NotenControl_MouseMove: a note starts at its bar's left edge plus its share
    ''' of Takt_Dauer (triplets two thirds), its head 10 px further right, and its height is
    ''' Get_Noten_Pos(Get_ZwischenRaum_Nr) below the system's top line. Voice 1 of two stems up,
    ''' voice 2 down, a single voice 1 by pitch.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If Style.Notenlinienzwischenraum = 0 Then NotenControl_Load(Me, EventArgs.Empty)
        Dim Systemhöhe As Integer = 4 * Style.Notenlinienzwischenraum + Style.Systemzwischenraum
        ' Staff steps of the key signature's signs in the order they are added, counted from the
        ' middle line in Get_Noten_Pos units. The first sharp, at −4, sits on the top line; the
        ' first flat, at 0, sits on the middle line.
        Dim Kreuz_Schritte() As Integer = {-4, -1, -5, -2, 1, -3, 0}
        Dim B_Schritte() As Integer = {0, -3, 1, -2, 2, -1, 3}
        Dim Schrift As New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim Triolen_Schrift As New Font("Arial", 11, FontStyle.Italic, GraphicsUnit.Pixel)
        Dim Stift As New Pen(Style.Linienfarbe, Style.Liniendicke)
        ' Math.Max keeps the bitmap at least 1 × 1, because a Bitmap of zero width or height
        ' cannot be created.
        If _backBuffer Is Nothing OrElse _backBuffer.Size <> Me.ClientSize Then _backBuffer = New Bitmap(Math.Max(Me.ClientSize.Width, 1), Math.Max(Me.ClientSize.Height, 1))
        Dim g As Graphics = Graphics.FromImage(_backBuffer)
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.Clear(Color.White)
        For j As Integer = 1 To 4
            ' Same formula as in NotenControl_MouseMove; the two must agree, or clicks land
            ' somewhere other than where the notes are drawn. Bar 3, for example, gets X = 125 and
            ' Y = 100 + 140 − 50 = 190.
            TaktX(j) = New Rectangle(Style.Abstand_Links + Style.Vorzeichenplatz + ((j - 1) Mod 2) * Style.Taktgröße, Style.Abstand_Oben + ((j - 1) \ 2) * Systemhöhe - Style.Systemzwischenraum \ 2, Style.Taktgröße, Systemhöhe)
        Next
        ' Systems: five lines, bar lines, treble clef curling round the g' line, key signature and,
        ' in the first system only, the time signature. The second system ends with a final bar.
        For s As Integer = 0 To 1
            Dim Oben As Integer = Style.Abstand_Oben + s * Systemhöhe
            Dim Unten As Integer = Oben + 4 * Style.Notenlinienzwischenraum
            For l As Integer = 0 To 4
                g.DrawLine(Stift, Style.Abstand_Links, Oben + l * Style.Notenlinienzwischenraum, TaktX(2).Right, Oben + l * Style.Notenlinienzwischenraum)
            Next
            g.DrawLine(Stift, Style.Abstand_Links, Oben, Style.Abstand_Links, Unten)
            g.DrawLine(Stift, TaktX(1).Right, Oben, TaktX(1).Right, Unten)
            g.DrawLine(Stift, TaktX(2).Right, Oben, TaktX(2).Right, Unten)
            If s = 1 Then g.FillRectangle(Brushes.Black, TaktX(2).Right - 3, Oben, 4, Unten - Oben) : g.DrawLine(Stift, TaktX(2).Right - 7, Oben, TaktX(2).Right - 7, Unten)
            Dim x As Integer = Style.Abstand_Links + 8
            g.DrawCurve(New Pen(Color.Black, 2), New Point() {New Point(x + 12, Oben + 30), New Point(x + 8, Oben + 26), New Point(x + 13, Oben + 21), New Point(x + 19, Oben + 29), New Point(x + 12, Oben + 37), New Point(x + 3, Oben + 30), New Point(x + 7, Oben + 17), New Point(x + 16, Oben + 3), New Point(x + 14, Oben - 8), New Point(x + 9, Oben + 2), New Point(x + 12, Oben + 22), New Point(x + 14, Oben + 46), New Point(x + 9, Oben + 51), New Point(x + 5, Oben + 46)})
            For k As Integer = 1 To Math.Min(Math.Abs(Tonart_i), 7)
                ' Signs are 8 px apart, starting 38 px right of the clef's base x; Math.Min keeps
                ' the loop within the seven entries of each step array.
                If Tonart_i > 0 Then Vorzeichen_Zeichnen(g, New Pen(Color.Black, 1.5F), 1, x + 30 + k * 8, Oben + Get_Noten_Pos(Kreuz_Schritte(k - 1)))
                If Tonart_i < 0 Then Vorzeichen_Zeichnen(g, New Pen(Color.Black, 1.5F), 2, x + 30 + k * 8, Oben + Get_Noten_Pos(B_Schritte(k - 1)))
            Next
            ' The digits sit just left of bar 1, the numerator level with the top line and the
            ' denominator two gaps lower.
            If s = 0 And Len(Takt) = 2 Then
                g.DrawString(Takt.Substring(0, 1), Schrift, Brushes.Black, TaktX(1).X - 18, Oben - 1)
                g.DrawString(Takt.Substring(1, 1), Schrift, Brushes.Black, TaktX(1).X - 18, Oben + 2 * Style.Notenlinienzwischenraum - 1)
            End If
        Next
        ' Notes. VZ_takt holds the accidental each letter has so far in the bar, starting from the
        ' key, so an accidental is drawn only where the note departs from it (0 draws a natural).
        For j As Integer = 1 To 4
            Dim Oben As Integer = Style.Abstand_Oben + ((j - 1) \ 2) * Systemhöhe
            For stm As Integer = 1 To 2
                Dim Beginn As Single = 0
                ' Each voice starts again from the key, so an accidental in voice 1 does not carry
                ' into voice 2 of the same bar.
                For k As Integer = 1 To 7
                    VZ_takt(j, k) = VZ_Gesamt(k)
                Next
                For i As Integer = 1 To TPos(j, stm)
                    Dim Note As Noten_Info = TaktNoten(j, i, stm)
                    Dim Länge As Single = Get_Schläge_Note(Note.Dauer)
                    ' Triplet codes are two above the plain ones and have no entry in
                    ' Get_Schläge_Note, so their length is two thirds of the plain value: code 10
                    ' gives 2 × 2 / 3 ≈ 1.33 sixteenths.
                    If Länge = 0 Then Länge = Get_Schläge_Note(Note.Dauer - 2) * 2 / 3
                    ' Example: in a 4/4 bar (Takt_Dauer 16, width 330), the third quarter starts
                    ' after 8 sixteenths, at x = 125 + 8 × 330 / 16 + 10 = 300 in bar 1.
                    Dim x As Integer = CInt(TaktX(j).X + Beginn * TaktX(j).Width / Takt_Dauer(j)) + 10
                    Beginn = Beginn + Länge
                    Dim Schritt As Integer = Get_ZwischenRaum_Nr(Note.Oktave, Note.Tonhöhe)
                    Dim y As Integer = Oben + Get_Noten_Pos(Schritt)
                    ' Bereich is stored before the visibility test, so hidden notes still get
                    ' their rectangle.
                    TaktNoten(j, i, stm).Bereich = New Rectangle(x, y - 4, 11, 8)
                    If Note.Unsichtbar Then Continue For
                    Dim Farbe As Brush = Note.Farbe
                    If Farbe Is Nothing Then Farbe = Style.Notenfarbe
                    ' The selection has no voice, so the highlight follows whichever voice is
                    ' current.
                    If Selektierung.X = j And Selektierung.Y = i And stm = Aktuelle_Stimme Then Farbe = Style.Ausgewählt_Color
                    Dim Notenstift As New Pen(Farbe, 1.5F)
                    ' Richtung -1 is a stem up (on the right of the head), 1 a stem down (on the left).
                    Dim Richtung As Integer = 1
                    ' With two voices, voice 1 always has its stem up. A single voice 1 has its
                    ' stem up only below the middle line (positive steps), and down from the
                    ' middle line upward.
                    If stm = 1 And (Zweistimmig Or Schritt > 0) Then Richtung = -1
                    ' Ledger lines are drawn at every second step from 6 outward. So c' at step 6
                    ' gets one, and a note at step 9 gets lines at 6 and 8.
                    For l As Integer = 6 To Math.Abs(Schritt) Step 2
                        g.DrawLine(Stift, x - 4, Oben + Get_Noten_Pos(l * Math.Sign(Schritt)), x + 15, Oben + Get_Noten_Pos(l * Math.Sign(Schritt)))
                    Next
                    ' Example: in G major, f starts at 1 in VZ_takt. A plain f (0) then draws a
                    ' natural and sets the letter to 0, so a second plain f in the same bar draws
                    ' nothing.
                    If Note.Vorzeichen <> VZ_takt(j, Note.Tonhöhe) Then
                        Vorzeichen_Zeichnen(g, Notenstift, Note.Vorzeichen, x - 8, y)
                        VZ_takt(j, Note.Tonhöhe) = Note.Vorzeichen
                    End If
                    ' Codes 1 to 3 (whole, half, dotted half) get hollow heads; all others get
                    ' filled heads.
                    If Note.Dauer <= 3 Then
                        g.DrawEllipse(Notenstift, x, y - 4, 11, 8)
                    Else
                        g.FillEllipse(Farbe, x, y - 4, 11, 8)
                    End If
                    ' Whole notes have no stem. The stem is 30 px long, on the head's right edge
                    ' when it points up and on its left edge when it points down.
                    If Note.Dauer <> 1 Then
                        Dim sx As Integer = x + 5 - 5 * Richtung
                        Dim sy As Integer = y + 30 * Richtung
                        g.DrawLine(Notenstift, sx, y, sx, sy)
                        ' Codes from 8 upward (eighths, sixteenths and their dotted and triplet
                        ' forms) get one flag, and codes from 16 upward a second flag.
                        If Note.Dauer >= 8 Then g.DrawLine(Notenstift, sx, sy, sx + 7, sy - 10 * Richtung)
                        If Note.Dauer >= 16 Then g.DrawLine(Notenstift, sx, sy - 6 * Richtung, sx + 7, sy - 16 * Richtung)
                    End If
                    ' The dot sits right of the head. When the head is on a line (even step), the
                    ' dot is raised 4 px into the space above.
                    If Note.Dauer = 3 Or Note.Dauer = 5 Or Note.Dauer = 9 Then g.FillEllipse(Farbe, x + 14, y - 2 - 4 * (1 - Math.Abs(Schritt Mod 2)), 4, 4)
                    ' A tie reaches the next note of the voice, from the last note to the bar's end.
                    If Note.Haltebogen Then
                        Dim x2 As Integer = TaktX(j).Right - 2
                        If i < TPos(j, stm) Then x2 = CInt(TaktX(j).X + Beginn * TaktX(j).Width / Takt_Dauer(j)) + 10
                        ' The arc runs from the middle of the head and bends away from the stem:
                        ' below the head when the stem points up, above it when the stem points
                        ' down.
                        g.DrawArc(Notenstift, x + 6, y - 4 - 6 * Richtung, Math.Max(x2 - x, 4), 8, 90 + 90 * Richtung, 180)
                    End If
                    ' The first note of a triplet carries the flag; the 3 stands over the middle of
                    ' the group, beyond the stems.
                    If Note.Triole Then g.DrawString("3", Triolen_Schrift, Farbe, x + Länge * TaktX(j).Width / Takt_Dauer(j) + 2, y + 38 * Richtung - 6)
                Next
            Next
        Next
        ' The pitch under the mouse, where a click would write.
        For j As Integer = 1 To 4
            ' Snipp_In comes from the last NotenControl_MouseMove; the outline shows only while
            ' the mouse is inside one of the bars.
            If TaktX(j).Contains(Mausposition) Then g.DrawEllipse(Pens.Gray, Snipp_In.X - 5, Snipp_In.Y - 4, 11, 8)
        Next
        ' The Graphics is disposed but the bitmap is kept, so the print page can draw it.
        g.Dispose()
        e.Graphics.DrawImage(_backBuffer, 0, 0)
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Art uses the Vorzeichen codes: 1 sharp, 2 flat, 0 natural; x is the sign's middle, y the
    ''' note's height.
    ''' </summary>
    Friend Shared Sub Vorzeichen_Zeichnen(ByVal g As Graphics, ByVal Stift As Pen, ByVal Art As Integer, ByVal x As Integer, ByVal y As Integer)
        ' The sharp's two strokes are offset by one pixel and its cross bars slant upward. The
        ' flat is a stem reaching 12 px above y with a belly below it. Any code other than 1 or 2
        ' draws a natural.
        If Art = 1 Then
            g.DrawLine(Stift, x - 2, y - 8, x - 2, y + 8)
            g.DrawLine(Stift, x + 2, y - 9, x + 2, y + 7)
            g.DrawLine(Stift, x - 5, y - 2, x + 5, y - 4)
            g.DrawLine(Stift, x - 5, y + 4, x + 5, y + 2)
        ElseIf Art = 2 Then
            g.DrawLine(Stift, x - 3, y - 12, x - 3, y + 4)
            g.DrawBezier(Stift, x - 3, y - 1, x + 6, y - 6, x + 5, y + 1, x - 3, y + 4)
        Else
            g.DrawLine(Stift, x - 3, y - 8, x - 3, y + 4)
            g.DrawLine(Stift, x + 3, y - 4, x + 3, y + 8)
            g.DrawLine(Stift, x - 3, y - 2, x + 3, y - 4)
            g.DrawLine(Stift, x - 3, y + 4, x + 3, y + 2)
        End If
    End Sub

#End Region

#Region "Sub Functions"

    ''' <summary>
    ''' Sets Takt_Dauer for each bar in sixteenths. It sums the note lengths of each voice, takes
    ''' the longer voice and rounds it, and uses that only if it exceeds the metre's nominal length.
    ''' An overfull bar is therefore squeezed rather than running past its bar line. Example: in 3/4
    ''' (12), a voice holding a half and two quarters sums to 16, so the bar gets 16; with only one
    ''' quarter it stays 12 and the note takes a third of the width.
    ''' </summary>
    Private Sub Taktgröße_Neu_Berechnen()
        Dim Tdauer(2) As Single
        Dim Größte_Dauer As Single
        Dim Aktuelle_Dauer As Single
        Dim stm As Integer
        Dim ni As Integer
        ' Taktpause is the nominal bar length in sixteenths, numerator × 16 / denominator: 6/8
        ' gives 12 and 3/2 gives 24. A metre not listed leaves 0, so the bar then sizes from its
        ' notes alone.
        Dim Taktpause As Integer
        '44 16 34 12 68 12 22 16 24 8 28 4 32 24 38 6 42 32 48 8 62 48 64 24 68 12
        If Takt = "44" Then
            Taktpause = 16
        End If
        If Takt = "34" Then
            Taktpause = 12
        End If
        If Takt = "68" Then
            Taktpause = 12
        End If
        If Takt = "22" Then
            Taktpause = 16
        End If
        If Takt = "24" Then
            Taktpause = 8
        End If
        If Takt = "28" Then
            Taktpause = 4
        End If
        If Takt = "32" Then
            Taktpause = 24
        End If
        If Takt = "38" Then
            Taktpause = 6
        End If
        If Takt = "42" Then
            Taktpause = 32
        End If
        If Takt = "48" Then
            Taktpause = 8
        End If
        If Takt = "62" Then
            Taktpause = 48
        End If
        If Takt = "64" Then
            Taktpause = 24
        End If
        If Takt = "68" Then
            Taktpause = 12
        End If
        For j As Integer = 1 To 4
            stm = 0
            Tdauer(1) = 0
            Tdauer(2) = 0
            For stm = 1 To 2
                ni = 0
                If TPos(j, stm) > 0 Then
                    For ni = 1 To TPos(j, stm)
                        ' Same lengths as Get_Schläge_Note, plus the triplet codes 6, 10 and 18 at
                        ' two thirds of 4, 2 and 1.
                        If TaktNoten(j, ni, stm).Dauer = 16 Then Tdauer(stm) += 1
                        If TaktNoten(j, ni, stm).Dauer = 9 Then Tdauer(stm) += 3
                        If TaktNoten(j, ni, stm).Dauer = 8 Then Tdauer(stm) += 2
                        If TaktNoten(j, ni, stm).Dauer = 5 Then Tdauer(stm) += 6
                        If TaktNoten(j, ni, stm).Dauer = 4 Then Tdauer(stm) += 4
                        If TaktNoten(j, ni, stm).Dauer = 3 Then Tdauer(stm) += 12
                        If TaktNoten(j, ni, stm).Dauer = 2 Then Tdauer(stm) += 8
                        If TaktNoten(j, ni, stm).Dauer = 1 Then Tdauer(stm) += 16
                        If TaktNoten(j, ni, stm).Dauer = 6 Then Tdauer(stm) += 2.6666666666666665
                        If TaktNoten(j, ni, stm).Dauer = 10 Then Tdauer(stm) += 1.3333333333333333
                        If TaktNoten(j, ni, stm).Dauer = 18 Then Tdauer(stm) += 0.6666666666666666
                    Next
                End If
            Next
            If Tdauer(1) > Tdauer(2) Then
                Größte_Dauer = Tdauer(1)
            Else : Größte_Dauer = Tdauer(2)
            End If
            If Größte_Dauer > Taktpause Then
                ' Math.Round rounds halves to even, so a sum of 16.5 becomes 16.
                Takt_Dauer(j) = System.Math.Round(Größte_Dauer, 0)
            Else : Takt_Dauer(j) = Taktpause
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the staff step of a pitch, counted downward from the middle line h' in Get_Noten_Pos
    ''' units. h is 0 and c is 6, and each octave up subtracts 7. Example: c' (1, Oktave 0) gives 6,
    ''' one ledger line below the staff; e'' (3, Oktave 1) gives 4 − 7 = −3, the top space. A
    ''' Tonnummer outside 1 to 7 is placed like h.
    ''' </summary>
    Private Function Get_ZwischenRaum_Nr(ByVal Oktave As Integer, ByVal Tonnummer As Integer) As Integer
        Dim Position_Tonleiter As Integer = 0
        Dim Resultat As Integer = 0
        If Tonnummer = 1 Then Position_Tonleiter = 6
        If Tonnummer = 2 Then Position_Tonleiter = 5
        If Tonnummer = 3 Then Position_Tonleiter = 4
        If Tonnummer = 4 Then Position_Tonleiter = 3
        If Tonnummer = 5 Then Position_Tonleiter = 2
        If Tonnummer = 6 Then Position_Tonleiter = 1
        If Tonnummer = 7 Then Position_Tonleiter = 0
        Position_Tonleiter = Position_Tonleiter - (Oktave * 7)
        Resultat = Position_Tonleiter
        Return Resultat
    End Function

    ''' <summary>
    ''' Returns the length in sixteenths of a plain or dotted length code. Triplet codes and unknown
    ''' values give 0, which is how the paint and click code detect triplets.
    ''' </summary>
    Private Function Get_Schläge_Note(ByVal Notendauer As Integer) As Integer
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
    ''' Fixed vertical offsets for short symbol codes; any other code gives 0.
    ''' </summary>
    Private Function Get_Symbol_Pos(ByVal Symboltyp As String) As Integer
        Dim resultat As Integer = 0
        If Symboltyp = "vs" Then resultat = -19
        If Symboltyp = "bs" Then resultat = -10
        If Symboltyp = "#" Then resultat = -21
        If Symboltyp = "az" Then resultat = -21
        If Symboltyp = "b" Then resultat = -25
        If Symboltyp = "ho" Then resultat = -33
        If Symboltyp = "hu" Then resultat = -13
        If Symboltyp = "kh" Then resultat = -33
        Return resultat
    End Function

    ''' <summary>
    ''' Returns the pixel offset below a staff's top line for a step counted from the middle line:
    ''' two gaps plus half a gap per step. With a gap of 10, step 0 gives 20 (the middle line), −4
    ''' gives 0 (the top line), and 6 gives 50 (the first ledger line below).
    ''' </summary>
    Private Function Get_Noten_Pos(ByVal Linie_Ab_Mitte As Integer) As Integer
        Dim y As Integer = Style.Notenlinienzwischenraum * 2
        Return CInt(y + Linie_Ab_Mitte * (Style.Notenlinienzwischenraum / 2))
    End Function
    ''' <summary>
    ''' Prepares an exercise: it sets metre, key, mode and which voices can be edited, then the bar
    ''' lengths, and leaves the notes alone. In rhythm mode only voice 2 can be chosen, and Add_Note
    ''' puts every note on h'. A single-voice exercise disables voice 2 and enables the triplet
    ''' button; a two-voice exercise leaves the triplet button as it was.
    ''' </summary>
    Public Sub Daten_Laden(ByVal nc_taktart As String, ByVal nc_tonart As Integer, ByVal nc_tongeschlecht As Integer, ByVal nc_zweistimmig As Boolean, Optional ByVal RhytmusDiktat As Boolean = False)
        Takt = nc_taktart
        Set_Tonart(nc_tonart)
        Tongeschlecht_i = nc_tongeschlecht
        If nc_zweistimmig = False Then btn_stimme_2.Enabled = False : btn_triole.Enabled = True
        Zweistimmig = nc_zweistimmig
        RD = RhytmusDiktat
        If RhytmusDiktat = True Then
            btn_stimme_1.Enabled = False
            btn_stimme_2.Enabled = True
            Aktuelle_Stimme = 2
            btn_stimme_1.Checked = False
            btn_stimme_2.Checked = True
            Aktuelle_Stimme = 2
        Else
            btn_stimme_1.Checked = True
            Aktuelle_Stimme = 1
            btn_stimme_2.Enabled = nc_zweistimmig
            btn_stimme_1.Enabled = True
        End If
        Taktgröße_Neu_Berechnen()
    End Sub
    ''' <summary>
    ''' Returns the key's name through Übersetzen. The name comes from one set of fifteen entries
    ''' when Tongeschlecht_i is 0 and from another set otherwise, chosen by Tonart_i from −7 to 7.
    ''' Any other Tonart_i gives an empty string.
    ''' </summary>
    Public Function Get_Tonart() As String
        Dim Tonartname As String = ""
        If Me.Tongeschlecht_i = 0 Then
            If Me.Tonart_i = -7 Then Tonartname = Übersetzen(278)
            If Me.Tonart_i = -6 Then Tonartname = Übersetzen(279)
            If Me.Tonart_i = -5 Then Tonartname = Übersetzen(280)
            If Me.Tonart_i = -4 Then Tonartname = Übersetzen(281)
            If Me.Tonart_i = -3 Then Tonartname = Übersetzen(282)
            If Me.Tonart_i = -2 Then Tonartname = Übersetzen(283)
            If Me.Tonart_i = -1 Then Tonartname = Übersetzen(284)
            If Me.Tonart_i = 0 Then Tonartname = Übersetzen(285)
            If Me.Tonart_i = 1 Then Tonartname = Übersetzen(286)
            If Me.Tonart_i = 2 Then Tonartname = Übersetzen(287)
            If Me.Tonart_i = 3 Then Tonartname = Übersetzen(288)
            If Me.Tonart_i = 4 Then Tonartname = Übersetzen(289)
            If Me.Tonart_i = 5 Then Tonartname = Übersetzen(290)
            If Me.Tonart_i = 6 Then Tonartname = Übersetzen(291)
            If Me.Tonart_i = 7 Then Tonartname = Übersetzen(292)
        Else
            If Me.Tonart_i = -7 Then Tonartname = Übersetzen(293)
            If Me.Tonart_i = -6 Then Tonartname = Übersetzen(294)
            If Me.Tonart_i = -5 Then Tonartname = Übersetzen(295)
            If Me.Tonart_i = -4 Then Tonartname = Übersetzen(296)
            If Me.Tonart_i = -3 Then Tonartname = Übersetzen(297)
            If Me.Tonart_i = -2 Then Tonartname = Übersetzen(298)
            If Me.Tonart_i = -1 Then Tonartname = Übersetzen(299)
            If Me.Tonart_i = 0 Then Tonartname = Übersetzen(300)
            If Me.Tonart_i = 1 Then Tonartname = Übersetzen(301)
            If Me.Tonart_i = 2 Then Tonartname = Übersetzen(302)
            If Me.Tonart_i = 3 Then Tonartname = Übersetzen(303)
            If Me.Tonart_i = 4 Then Tonartname = Übersetzen(304)
            If Me.Tonart_i = 5 Then Tonartname = Übersetzen(305)
            If Me.Tonart_i = 6 Then Tonartname = Übersetzen(306)
            If Me.Tonart_i = 7 Then Tonartname = Übersetzen(307)
        End If
        Return Tonartname
    End Function

    ''' <summary>
    ''' Loads a stored exercise: key, mode value, metre, note limit and exercise number, then the
    ''' exercise's button settings and the bar lengths. The notes array is taken by reference, not
    ''' copied, so the caller and the control edit the same notes. TPos keeps its current counts,
    ''' and those decide how many of the loaded notes are shown.
    ''' </summary>
    Public Sub Load_NC_Noten(ByVal nc_tonart As Integer, ByVal nc_tongeschlecht As Integer, ByVal nc_takt As String, ByVal nc_maximale_notenzahl As Integer, ByVal nc_4take As Boolean, ByVal nc_noten(,,) As Noten_Info, ByVal nc_aufgabennummer As Integer)
        Set_Tonart(nc_tonart)
        Tongeschlecht_i = nc_tongeschlecht
        Takt = nc_takt
        TaktNoten = nc_noten
        Viertakte = nc_4take
        Aktuelle_Aufgabe = nc_aufgabennummer
        Maximale_Notenzahl = nc_maximale_notenzahl
        Load_Aufgaben_Einstellungen()
        Taktgröße_Neu_Berechnen()
    End Sub

    ''' <summary>
    ''' Colours one stored note; OnPaint uses this colour unless the note is selected. The voice is
    ''' the last argument, after the brush.
    ''' </summary>
    Public Sub Set_Color(ByVal Takt_Nr As Integer, ByVal NotenNr As Integer, ByVal Farbe As Brush, ByVal StimmNr As Integer)
        TaktNoten(Takt_Nr, NotenNr, StimmNr).Farbe = Farbe
    End Sub
#End Region

#Region "Eingabe"
    Private Sub NotenControl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
    End Sub

    ''' <summary>
    ''' Keeps what lies under the mouse for Paint and NotenControl_MouseDown. The four bars lie two
    ''' per system, each Taktgröße wide, from Abstand_Links + Vorzeichenplatz; the second system
    ''' lies four gaps plus Systemzwischenraum lower, and a bar reaches half a Systemzwischenraum
    ''' above and below its staff. The staff step counts as in Get_Noten_Pos (treble clef, middle
    ''' line h') and gives Sel_Ton and Sel_Okt in the numbering of Get_ZwischenRaum_Nr.
    ''' </summary>
    Private Sub NotenControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Load runs only once the control is shown; until then Style is empty.
        If Style.Notenlinienzwischenraum = 0 Then NotenControl_Load(Me, EventArgs.Empty)
        Dim Systemhöhe As Integer = 4 * Style.Notenlinienzwischenraum + Style.Systemzwischenraum
        Mausposition = e.Location
        For j As Integer = 1 To 4
            TaktX(j) = New Rectangle(Style.Abstand_Links + Style.Vorzeichenplatz + ((j - 1) Mod 2) * Style.Taktgröße, Style.Abstand_Oben + ((j - 1) \ 2) * Systemhöhe - Style.Systemzwischenraum \ 2, Style.Taktgröße, Systemhöhe)
        Next
        Sel_Sys = 1
        ' The split between the two systems is bar 3's top edge, half a Systemzwischenraum above
        ' the second staff.
        If e.Y >= TaktX(3).Y Then Sel_Sys = 2
        ' Rounds to the nearest half gap. With the first staff's top line at 100 and a gap of 10,
        ' y = 148 gives (148 − 100 − 20) / 5 = 5.6, which rounds to step 6, c'.
        Dim Schritt As Integer = CInt((e.Y - Style.Abstand_Oben - (Sel_Sys - 1) * Systemhöhe - 2 * Style.Notenlinienzwischenraum) / (Style.Notenlinienzwischenraum / 2))
        ' Forces a non-negative remainder, because Mod keeps the sign. Step 6 gives 1 (c); step −1
        ' gives ((−1) + 7) Mod 7 = 6, so also 1 (c), one octave higher.
        Sel_Ton = 7 - ((Schritt Mod 7) + 7) Mod 7
        ' The numerator is always a multiple of 7, so the division is exact. Step 6 gives Oktave
        ' 0, and step −1 gives (7 − 1 + 1) \ 7 = 1, which is c''.
        Sel_Okt = (7 - Sel_Ton - Schritt) \ 7
        Snipp_In = New Point(e.X, Style.Abstand_Oben + (Sel_Sys - 1) * Systemhöhe + Get_Noten_Pos(Schritt))
        ' Shows the hovered pitch together with the toolbar accidental.
        lbl_note.Text = Get_Ton_Name(Sel_Ton, Sel_Okt, VZ)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Left button only. In the bar under the mouse the notes of the current voice follow one
    ''' another from the bar's left edge, each as wide as its share of Takt_Dauer (triplets two
    ''' thirds of the plain value). A click on a note at its own pitch selects it for Delete_Note,
    ''' tie and triplet; a click elsewhere on a note writes the chosen length, the pitch under the
    ''' mouse and the toolbar accidental before it, and a click behind the last note appends.
    ''' </summary>
    Private Sub NotenControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Voice 0 is set after a check and locks the result.
        If e.Button <> MouseButtons.Left Or Aktuelle_Stimme = 0 Then Exit Sub
        ' Works out the position afresh, so a click needs no mouse move before it.
        NotenControl_MouseMove(sender, e)
        For j As Integer = 1 To 4
            If TaktX(j).Contains(e.Location) Then
                Dim Beginn As Single = 0
                ' Defaults to one past the last note, so a click to the right of every note
                ' appends.
                Dim Stelle As Integer = TPos(j, Aktuelle_Stimme) + 1
                For i As Integer = 1 To TPos(j, Aktuelle_Stimme)
                    Dim Länge As Single = Get_Schläge_Note(TaktNoten(j, i, Aktuelle_Stimme).Dauer)
                    If Länge = 0 Then Länge = Get_Schläge_Note(TaktNoten(j, i, Aktuelle_Stimme).Dauer - 2) * 2 / 3
                    Beginn = Beginn + Länge
                    ' Stops at the first note whose end lies to the right of the click. Example:
                    ' with Takt_Dauer 16 and width 330, two quarters end 82.5 and 165 px into the
                    ' bar, so a click 100 px in picks note 2.
                    If e.X < TaktX(j).X + Beginn * TaktX(j).Width / Takt_Dauer(j) Then Stelle = i : Exit For
                Next
                Selektierung = New Rectangle
                ' A note with the same letter and octave is selected; the accidental is not
                ' compared. AndAlso keeps the stale entry past the count from being compared.
                If Stelle <= TPos(j, Aktuelle_Stimme) AndAlso TaktNoten(j, Stelle, Aktuelle_Stimme).Tonhöhe = Sel_Ton And TaktNoten(j, Stelle, Aktuelle_Stimme).Oktave = Sel_Okt Then
                    Selektierung = New Rectangle(j, Stelle, 0, 0)
                Else
                    ' Inserts before the clicked note, so that note and all notes after it move
                    ' one place to the right.
                    Add_Note(j, Stelle, Sel_Ton, Sel_Okt, VZ)
                End If
            End If
        Next
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Writes a note of length Sel_Note at position Stelle in the current voice. A Stelle past the
    ''' count appends at count + 1; otherwise later notes shift right. The limit counts notes per
    ''' bar and voice. In rhythm mode, pitch and accidental are replaced by h' with no sign, so
    ''' every note lands on the middle line.
    ''' </summary>
    Public Sub Add_Note(ByVal TaktNr As Integer, ByVal Stelle As Integer, ByVal Tonnummer As Integer, ByVal OktavNr As Integer, ByVal Vorzeichen As Integer)
        If TPos(TaktNr, Aktuelle_Stimme) = Maximale_Notenzahl And Maximale_Notenzahl >= 0 Then
            MsgBox(Übersetzen(537) & Maximale_Notenzahl.ToString & Übersetzen(538), MsgBoxStyle.Information, Übersetzen(514))
            Exit Sub
        End If
        If RD = True Then
            Tonnummer = 7
            Vorzeichen = 0
            OktavNr = 0
        End If
        If Stelle > TPos(TaktNr, Aktuelle_Stimme) Then
            TPos(TaktNr, Aktuelle_Stimme) = TPos(TaktNr, Aktuelle_Stimme) + 1
            TaktNoten(TaktNr, TPos(TaktNr, Aktuelle_Stimme), Aktuelle_Stimme).Dauer = Sel_Note
            TaktNoten(TaktNr, TPos(TaktNr, Aktuelle_Stimme), Aktuelle_Stimme).Farbe = Brushes.Black
            TaktNoten(TaktNr, TPos(TaktNr, Aktuelle_Stimme), Aktuelle_Stimme).Unsichtbar = False
            TaktNoten(TaktNr, TPos(TaktNr, Aktuelle_Stimme), Aktuelle_Stimme).Oktave = OktavNr
            TaktNoten(TaktNr, TPos(TaktNr, Aktuelle_Stimme), Aktuelle_Stimme).Tonhöhe = Tonnummer
            TaktNoten(TaktNr, TPos(TaktNr, Aktuelle_Stimme), Aktuelle_Stimme).Vorzeichen = Vorzeichen
            TaktNoten(TaktNr, TPos(TaktNr, Aktuelle_Stimme), Aktuelle_Stimme).Haltebogen = False
            TaktNoten(TaktNr, TPos(TaktNr, Aktuelle_Stimme), Aktuelle_Stimme).Triole = False
        Else
            TPos(TaktNr, Aktuelle_Stimme) = TPos(TaktNr, Aktuelle_Stimme) + 1
            ' Copies from the end backward so nothing is overwritten before it has moved. With
            ' three notes and Stelle 2, the count becomes 4, note 3 moves to 4, note 2 moves to 3,
            ' and position 2 is rewritten.
            For i As Integer = TPos(TaktNr, Aktuelle_Stimme) To Stelle + 1 Step -1
                TaktNoten(TaktNr, i, Aktuelle_Stimme) = TaktNoten(TaktNr, i - 1, Aktuelle_Stimme)
            Next
            TaktNoten(TaktNr, Stelle, Aktuelle_Stimme).Dauer = Sel_Note
            TaktNoten(TaktNr, Stelle, Aktuelle_Stimme).Farbe = Brushes.Black
            TaktNoten(TaktNr, Stelle, Aktuelle_Stimme).Unsichtbar = False
            TaktNoten(TaktNr, Stelle, Aktuelle_Stimme).Oktave = OktavNr
            TaktNoten(TaktNr, Stelle, Aktuelle_Stimme).Tonhöhe = Tonnummer
            TaktNoten(TaktNr, Stelle, Aktuelle_Stimme).Vorzeichen = Vorzeichen
        End If
        Taktgröße_Neu_Berechnen()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' With language 0 the names are German: h for 7, b for flat h, "is" for sharps, "es" for flats
    ''' except es and as. Oktave −2 gives capitals, −1 no mark, and 0 and 1 one or two primes; for
    ''' example (3, 0, 2) gives es'. Otherwise the name is a letter C to B with # or b, followed by
    ''' the octave number Oktave + 4, so (7, 0, 0) gives B4.
    ''' </summary>
    Public Function Get_Ton_Name(ByVal Tonnummer As Integer, ByVal Oktave As Integer, ByVal Vorzeichen As Integer) As String
        Dim Name As String = ""
        If md_language.Aktuelle_Sprache = 0 Then
            If Tonnummer = 1 Then Name = "c"
            If Tonnummer = 2 Then Name = "d"
            If Tonnummer = 3 Then Name = "e"
            If Tonnummer = 4 Then Name = "f"
            If Tonnummer = 5 Then Name = "g"
            If Tonnummer = 6 Then Name = "a"
            If Tonnummer = 7 Then Name = "h"
            If Oktave = -2 Then Name = UCase(Name)
            If Vorzeichen = 1 Then Name = Name & "is"
            ' Flat h replaces the whole name, so its capitals for Oktave −2 are applied again
            ' here.
            If Vorzeichen = 2 And Tonnummer = 7 Then
                Name = "b"
                If Oktave = -2 Then Name = UCase(Name)
            ElseIf Vorzeichen = 2 And (Tonnummer = 3 Or Tonnummer = 6) Then
                Name = Name & "s"
            ElseIf Vorzeichen = 2 And Not Tonnummer = 7 Then
                Name = Name & "es"
            End If
            If Not Oktave = -1 Then
                If Oktave = 0 Then
                    Name = Name & "'"
                ElseIf Oktave = 1 Then
                    Name = Name & "''"
                End If
            End If
        Else
            If Tonnummer = 1 Then Name = "C"
            If Tonnummer = 2 Then Name = "D"
            If Tonnummer = 3 Then Name = "E"
            If Tonnummer = 4 Then Name = "F"
            If Tonnummer = 5 Then Name = "G"
            If Tonnummer = 6 Then Name = "A"
            If Tonnummer = 7 Then Name = "B"
            If Vorzeichen = 1 Then Name = Name & "#"
            If Vorzeichen = 2 Then Name = Name & "b"
            Name = Name & (Oktave + 4).ToString
        End If
        Return Name
    End Function

#End Region

#Region "Click Events"
    ''' <summary>
    ''' Whole notes have no dotted code, so this button ignores the dot toggle; btn_sechzehntel does
    ''' the same.
    ''' </summary>
    Private Sub btn_ganze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ganze.Click
        Sel_Note = 1
        btn_ganze.Checked = True
        btn_halbe.Checked = False
        btn_viertel.Checked = False
        btn_achtel.Checked = False
        btn_sechzehntel.Checked = False
    End Sub

    ''' <summary>
    ''' Dotted lengths are the plain code plus one: 3, 5 and 9.
    ''' </summary>
    Private Sub btn_halbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_halbe.Click
        Sel_Note = 2
        If Sel_Punktierung Then Sel_Note = 3
        btn_ganze.Checked = False
        btn_halbe.Checked = True
        btn_viertel.Checked = False
        btn_achtel.Checked = False
        btn_sechzehntel.Checked = False
    End Sub

    Private Sub btn_viertel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_viertel.Click
        Sel_Note = 4
        If Sel_Punktierung Then Sel_Note = 5
        btn_ganze.Checked = False
        btn_halbe.Checked = False
        btn_viertel.Checked = True
        btn_achtel.Checked = False
        btn_sechzehntel.Checked = False
    End Sub

    Private Sub btn_achtel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_achtel.Click
        Sel_Note = 8
        If Sel_Punktierung Then Sel_Note = 9
        btn_ganze.Checked = False
        btn_halbe.Checked = False
        btn_viertel.Checked = False
        btn_achtel.Checked = True
        btn_sechzehntel.Checked = False
    End Sub

    Private Sub btn_sechzehntel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sechzehntel.Click
        Sel_Note = 16
        btn_ganze.Checked = False
        btn_halbe.Checked = False
        btn_viertel.Checked = False
        btn_achtel.Checked = False
        btn_sechzehntel.Checked = True
    End Sub

    ''' <summary>
    ''' Toggles the dot and converts the length already chosen, so the next note gets the change
    ''' without pressing the length button again. Whole and sixteenth notes stay undotted.
    ''' </summary>
    Private Sub btn_punktierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_punktierung.Click
        If Sel_Punktierung = True Then
            If Sel_Note = 3 Or Sel_Note = 5 Or Sel_Note = 9 Then Sel_Note = Sel_Note - 1
            btn_punktierung.Checked = False
            Sel_Punktierung = False
        Else
            btn_punktierung.Checked = True
            Sel_Punktierung = True
            If Sel_Note = 2 Or Sel_Note = 4 Or Sel_Note = 8 Then Sel_Note = Sel_Note + 1
        End If
    End Sub

    ''' <summary>
    ''' Flat and sharp exclude each other; unchecking either one falls back to no accidental.
    ''' </summary>
    Private Sub btn_b_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_b.Click
        Me.btn_b.Checked = Not Me.btn_b.Checked
        Me.btn_kreuz.Checked = False
        If Me.btn_b.Checked Then VZ = 2 Else VZ = 0
    End Sub

    Private Sub btn_kreuz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_kreuz.Click
        Me.btn_b.Checked = False
        Me.btn_kreuz.Checked = Not Me.btn_kreuz.Checked
        If Me.btn_kreuz.Checked Then VZ = 1 Else VZ = 0
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        Delete_Note()
    End Sub

    ''' <summary>
    ''' Same as Ctrl+Delete in NotenControl_KeyUp, without the check of this button's state.
    ''' </summary>
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        If MsgBox(Übersetzen(515), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Übersetzen(514)) = MsgBoxResult.Yes Then
            TPos(1, 1) = 0
            TPos(2, 1) = 0
            TPos(3, 1) = 0
            TPos(4, 1) = 0
            TPos(1, 2) = 0
            TPos(2, 2) = 0
            TPos(3, 2) = 0
            TPos(4, 2) = 0
            Taktgröße_Neu_Berechnen()
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the tie on the selected note of the current voice.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_haltebogen.Click
        If Selektierung = Nothing Then
            MsgBox(Übersetzen(539), MsgBoxStyle.Critical, Übersetzen(514))
            Exit Sub
        End If
        TaktNoten(Selektierung.X, Selektierung.Y, Aktuelle_Stimme).Haltebogen = Not TaktNoten(Selektierung.X, Selektierung.Y, Aktuelle_Stimme).Haltebogen
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Turns three consecutive notes, starting at the selection, into a triplet or back. If the
    ''' first is already a triplet code (6, 10, 18), any triplet codes among the three return to
    ''' plain; otherwise quarters, eighths and sixteenths become triplets (code + 2). Other lengths
    ''' stay as they are. Example: three eighths become code 10, together 3 × 4/3 = 4 sixteenths,
    ''' one quarter.
    ''' </summary>
    Private Sub btn_triole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_triole.Click
        If Selektierung = Nothing Then
            MsgBox(Übersetzen(540), MsgBoxStyle.Information, Übersetzen(514))
            Exit Sub
        End If
        ' Needs two notes after the selected one in the current voice.
        If TPos(Selektierung.X, Aktuelle_Stimme) - Selektierung.Y < 2 Then
            MsgBox(Übersetzen(541), MsgBoxStyle.Information, Übersetzen(514))
            Exit Sub
        End If

        If TaktNoten(Selektierung.X, Selektierung.Y, Aktuelle_Stimme).Dauer = 6 Or TaktNoten(Selektierung.X, Selektierung.Y, Aktuelle_Stimme).Dauer = 10 Or TaktNoten(Selektierung.X, Selektierung.Y, Aktuelle_Stimme).Dauer = 18 Then
            For i As Integer = Selektierung.Y To Selektierung.Y + 2
                If TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 6 Then TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 4
                If TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 10 Then TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 8
                If TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 18 Then TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 16
            Next
        Else
            For i As Integer = Selektierung.Y To Selektierung.Y + 2
                If TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 4 Then TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 6
                If TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 8 Then TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 10
                If TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 16 Then TaktNoten(Selektierung.X, i, Aktuelle_Stimme).Dauer = 18
            Next
        End If
        ' Only the first note carries the flag, and OnPaint draws the 3 from it.
        TaktNoten(Selektierung.X, Selektierung.Y, Aktuelle_Stimme).Triole = Not TaktNoten(Selektierung.X, Selektierung.Y, Aktuelle_Stimme).Triole
        Taktgröße_Neu_Berechnen()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Margins are in hundredths of an inch, so half an inch on each side, and the document name
    ''' follows the mode. PrintDocument1_PrintPage draws the page.
    ''' </summary>
    Private Sub btn_drucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_drucken.Click
        If md_main.Drucker_Installiert() = False Then MsgBox(Übersetzen(525), MsgBoxStyle.Information) : Exit Sub
        Me.PrintDocument1.DefaultPageSettings.Margins.Top = 50
        Me.PrintDocument1.DefaultPageSettings.Margins.Right = 50
        Me.PrintDocument1.DefaultPageSettings.Margins.Bottom = 50
        Me.PrintDocument1.DefaultPageSettings.Margins.Left = 50
        If Me.RD = True Then PrintDocument1.DocumentName = "SyleLin - " & Übersetzen(40) Else : PrintDocument1.DocumentName = "SyleLin - " & Übersetzen(78)
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then PrintDocument1.Print()
    End Sub

    ''' <summary>
    ''' Prints a title and, in melody mode, a line with the key and the starting tone from
    ''' md_melodie. Below it goes the last painted _backBuffer, 100 units under the top margin, then
    ''' two vertical side texts from md_main. The page shows whatever the screen showed at its last
    ''' paint.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim Sidetext_Font As New Font("Arial", 6)
        Dim Sidetext_Brush As Brush = Brushes.Black
        Dim Sidetext_Format As StringFormat = New StringFormat
        Dim Überschrift_Font As Font = New Font("Arial", 16, FontStyle.Bold)
        Dim Untertitel_Font As Font = New Font("Arial", 12, FontStyle.Italic)
        Dim ms As Single
        If RD = True Then
            e.Graphics.DrawString(Übersetzen(40), Überschrift_Font, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top)
        Else
            e.Graphics.DrawString(Übersetzen(78), Überschrift_Font, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top)
            e.Graphics.DrawString(Übersetzen(439) & " " & Me.Get_Tonart & " / " & Übersetzen(440) & " " & md_melodie.Get_Anfangston_Melodie, Untertitel_Font, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + 30)
        End If
        ' Scales the buffer to the margin width and keeps its aspect ratio: an 800 px buffer in a
        ' 750-wide margin area is scaled by 0.9375 in both directions.
        ms = e.MarginBounds.Width / Me._backBuffer.Width
        e.Graphics.DrawImage(Me._backBuffer, e.MarginBounds.Left, e.MarginBounds.Top + 100, e.MarginBounds.Width, Me._backBuffer.Height * ms)
        Sidetext_Format.FormatFlags = StringFormatFlags.DirectionVertical
        ' IIf evaluates both translations but passes on only the one for the mode.
        e.Graphics.DrawString(md_main.Get_Print_SideText()(0) & IIf(RD, Übersetzen(40), Übersetzen(78)), Sidetext_Font, Sidetext_Brush, e.PageSettings.PrintableArea.Left + 10, e.MarginBounds.Height - 300, Sidetext_Format)
        e.Graphics.DrawString(md_main.Get_Print_SideText()(1), Sidetext_Font, Sidetext_Brush, e.PageSettings.PrintableArea.Left, e.MarginBounds.Height - 300, Sidetext_Format)
        Sidetext_Format.Dispose()
        Sidetext_Font.Dispose()
        Überschrift_Font.Dispose()
        Untertitel_Font.Dispose()
    End Sub

    ''' <summary>
    ''' Switches the voice for input and editing; notes of both voices stay drawn.
    ''' </summary>
    Private Sub btn_stimme_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_stimme_1.Click
        btn_stimme_1.Checked = True
        btn_stimme_2.Checked = False
        Aktuelle_Stimme = 1
    End Sub

    Private Sub btn_stimme_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_stimme_2.Click
        btn_stimme_1.Checked = False
        btn_stimme_2.Checked = True
        Aktuelle_Stimme = 2
    End Sub

    ''' <summary>
    ''' Runs the check for the current mode, replaces the check button with the solution toggle, and
    ''' keeps a copy of the entered notes.
    ''' </summary>
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        If RD Then
            md_rhythmus.Rhythmus_Überprüfen()
        Else : md_melodie.Melodie_Überprüfen()
        End If
        ToolStripButton13.Visible = False
        btn_auflösung.Visible = True
        ' Clone copies the arrays, and the note structures in them with them, so later edits to
        ' the live notes leave this copy unchanged.
        Me.b_tpos = CType(Me.TPos.Clone, Integer(,))
        Me.b_taktnoten = CType(Me.TaktNoten.Clone, Noten_Info(,,))
    End Sub

    Private Sub btn_stimme_2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_stimme_2.MouseDown

    End Sub

    ''' <summary>
    ''' When checked, the mode's module receives TPos and TaktNoten. When unchecked, the saved copy
    ''' is cloned back, so the copy itself is never handed out and can be restored any number of
    ''' times.
    ''' </summary>
    Private Sub btn_auflösung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_auflösung.Click
        If btn_auflösung.Checked Then
            If RD Then
                md_rhythmus.Rhythmus_Lösungsübergabe(Me.TPos, Me.TaktNoten)
            Else : md_melodie.Melodie_Lösungsübergabe(Me.TPos, Me.TaktNoten)
            End If
        Else
            Me.TPos = CType(Me.b_tpos.Clone, Integer(,))
            Me.TaktNoten = CType(Me.b_taktnoten.Clone, Noten_Info(,,))
        End If
        Taktgröße_Neu_Berechnen()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the help window at a page under Pfad_HELP whose name comes from Übersetzen.
    ''' </summary>
    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        frm_hilfe.Show()
        frm_hilfe.WebBrowser1.Navigate(Pfad_HELP & Übersetzen(536))
    End Sub

#End Region

End Class
