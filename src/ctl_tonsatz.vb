Imports System.Drawing.Printing
Imports System.IO
Imports Toub.Sound.Midi

Public Class ctl_tonsatz
    Inherits UserControl

    ''' <summary>
    ''' One character per music symbol, filled by Vorbereiten. Every field except Viertel_u gets a
    ''' value there; Viertel_u keeps the null character a new structure starts with.
    ''' </summary>
    Public Structure Zeichensatz_info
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
        Dim achtel_kl As Char
        Dim sechzehntel_kl As Char
        Dim viertel_kl As Char
    End Structure

    ''' <summary>
    ''' Time signature as digits, e.g. "34" or "68". OnPaint draws all characters but the last as
    ''' the upper number and the last one as the lower, so "128" shows 12 over 8. Nothing is drawn
    ''' unless the text is numeric and at least two characters long. Load_Tonsatz_Editor_Modus
    ''' stores an Integer here, which VB turns into its digits.
    ''' </summary>
    Private Takt As String
    ''' <summary>
    ''' Clef code of row 1 (Schlüssel2 is row 3's), each 0 to 3. OnPaint indexes the four-entry
    ''' tables Schlüssellinie, Kreuzversatz and Bversatz and the letters "GCCF" with it, and both
    ''' OnPaint and NotenControl_MouseMove shift places by 0, 6, 8 or 12 for codes 0 to 3, so no
    ''' other value is handled by the drawing. Vorbereiten resets them to 0 and 3.
    ''' </summary>
    Private Schlüssel As Integer
    Private Schlüssel2 As Integer

    ''' <summary>
    ''' When False, Add_Note stores nothing and Delete_Note and both clear-all paths return at once.
    ''' Editierbar_Ändern hides the toolbar, and OnPaint draws no mouse preview.
    ''' </summary>
    Private Editierbar_i As Boolean = True

    ''' <summary>
    ''' Key of row 1 as a signed count: positive for that many sharps, negative for flats, 0 for
    ''' none; Tonart_i2 is row 3's key. OnPaint draws up to seven accidentals from it, Get_Tonart
    ''' names it, and Set_Tonart or Set_Multiple_Tonart build the step tables VZ1 and VZ2 from it.
    ''' </summary>
    Private Tonart_i As Integer
    Private Tonart_i2 As Integer

    Private Viertakte As Boolean = True
    Private Notenlinienabstand As Integer = 5
    Private Taktgröße As Integer = 100

    ''' <summary>
    ''' Bitmap the size of the client area. OnPaint draws the whole sheet into it and then copies it
    ''' to the screen. The print handlers read its Width and Height and scale it onto the page, so
    ''' the control must have been painted at least once before printing.
    ''' </summary>
    Private _backBuffer As Bitmap

    ''' <summary>
    ''' Staff place under the pointer, in half-gap steps from the middle line (negative above it)
    ''' and before the clef shift. OnPaint passes it to Zeichne_Hilfslinien, so the preview shows
    ''' ledger lines at the height the written note will have.
    ''' </summary>
    Private Maus_Ton_Pos As Integer


    Private TaktX(4) As Rectangle

    ''' <summary>
    ''' Selected note, with the Rectangle fields used as indices: X is the row (1 or 3), Y the
    ''' position, Width the voice and Height 0. An all-zero value means nothing is selected, which
    ''' is what the comparisons with Nothing test. The hand tool in NotenControl_MouseDown sets it;
    ''' OnPaint reads it for the highlight and Delete_Note for the target.
    ''' </summary>
    Private Selektierung As Rectangle = Nothing
    ''' <summary>
    ''' Left edge of the hovered column and y of the hovered staff place, in control pixels. OnPaint
    ''' adds Kopf_Versatz to it to draw the translucent preview head.
    ''' </summary>
    Private Snipp_In As Point = Nothing
    Private Sel_Punktierung As Boolean = False

    ''' <summary>
    ''' Voice a click writes into, 1 to 5, or 0 while the hand tool is active, in which case a click
    ''' selects instead. The voice buttons, btn_hand and Tonsatz_Editiermöglichkeiten_Einstellen set
    ''' it and keep the buttons' Checked states in line with it.
    ''' </summary>
    Public Edit_Stimme As Integer = 0
    Private Notenbereich As Rectangle
    Private Bereichwahl As Rectangle
    Private Takt_Size() As Point
    ''' <summary>
    ''' Position under the pointer, 1 to Anzahl_Noten, or 0 left or right of the columns.
    ''' Notenbereich_Ausgewählt is True only when the pointer is on a position and above the
    ''' function line, so Sel_Note &gt; 0 with it False means the function line.
    ''' </summary>
    Private Sel_Note As Integer = 0
    Private Notenbereich_Ausgewählt As Boolean = False

    ''' <summary>
    ''' Which voices 1 to 5 the user may change; index 0 is not used. Delete_Note and the clear-all
    ''' paths honour it, and the loaders and Tonsatz_Editiermöglichkeiten_Einstellen enable the
    ''' voice buttons to match it.
    ''' </summary>
    Private Stimme_Editierbar(5) As Boolean
    ''' <summary>
    ''' Duration code per (voice, position). Add_Note gives a new note the code at (voice,
    ''' position), or at (0, position) for row 3. Loaders fill it with one default or with per-voice
    ''' values, and editor mode writes the chosen length into voices 1 to 4. The codes are those of
    ''' Get_Schläge_Note.
    ''' </summary>
    Private Notendauer(,) As Integer

    Private Bass_Stimmen As Boolean

    ''' <summary>
    ''' Per position: True puts a barline at the right edge of that position, and accidentals start
    ''' afresh from the key at the next one. Loaders size it to Anzahl_Noten + 1. Index 0 may be set
    ''' by an empty barline list but is never drawn or read for the accidental reset.
    ''' </summary>
    Private Taktstrich() As Boolean
    ''' <summary>
    ''' Mode of the key. Get_Tonart picks its first name table when this is 0 and its second for any
    ''' other value, and NotenControl_MouseDown passes Tongeschlecht &lt;&gt; 0 to frm_ts_fkt as
    ''' frm_ts_fkt_moll.
    ''' </summary>
    Private Tongeschlecht As Integer
    ''' <summary>
    ''' Graphics over _backBuffer. OnPaint disposes and recreates it together with the bitmap
    ''' whenever the client size changes, so a reference kept elsewhere points to a disposed object
    ''' after a resize.
    ''' </summary>
    Public Grf_Tonsatz As Graphics
    ''' <summary>
    ''' Both icons are taken from frm_main.main_imagelist when the control is constructed, so that
    ''' image list must already hold these keys at that moment.
    ''' </summary>
    Private Icon_Achtung As Bitmap = CType(frm_main.main_imagelist.Images("exclamation.png"), Bitmap)
    Private Icon_Bearbeiten As Bitmap = CType(frm_main.main_imagelist.Images("pencil.png"), Bitmap)
    ''' <summary>
    ''' Exercise type, set by every loader. It picks the toolbar setup, which rows or positions
    ''' Add_Note and Delete_Note refuse, what clear-all removes, which checker ToolStripMenuItem1
    ''' runs and which print layout is used. -1 is editor mode (Load_Tonsatz_Editor_Modus), and 21
    ''' is set by Load_Generalbass_Datei.
    ''' </summary>
    Dim Tonsatz_Aufgabentyp As Integer

    ''' <summary>
    ''' Harmony text of one position: Funktion is drawn large, each Zusatz entry is stacked beside
    ''' it and Basston goes below. Arrays of it are indexed 1 to Anzahl_Noten with index 0 unused.
    ''' The file format joins Zusatz with "/" and frm_ts_fkt with ",".
    ''' </summary>
    Public Structure Funktionseigenschaft
        Dim Funktion As String
        Dim Basston As String
        Dim Zusatz() As String
    End Structure

    ''' <summary>
    ''' Error state of one position. Fehler makes OnPaint draw the red mark above row 1, and
    ''' Beschreibung holds the texts shown while the pointer rests on that mark.
    ''' </summary>
    Public Structure Fehler_Info
        Dim Beschreibung As Collection
        Dim Fehler As Boolean
    End Structure

    ''' <summary>
    ''' One note. Tonhöhe 1 to 7 is c to h. Oktave 0 is written with one apostrophe in German names
    ''' and as octave 4 in English ones (see Get_Ton_Name). Vorzeichen is 0 none, 1 sharp, 2 flat,
    ''' and Dauer is a Get_Schläge_Note code. Belegt marks the slot as used and Bereich is the head
    ''' rectangle OnPaint last drew. Farbe Nothing means Style.Notenfarbe, and Unsichtbar keeps a
    ''' used note off the sheet.
    ''' </summary>
    Public Structure Noten_Info
        Dim Belegt As Boolean
        Dim Oktave As Integer
        Dim Tonhöhe As Integer
        Dim Vorzeichen As Integer
        Dim Dauer As Integer
        Dim Bereich As Rectangle
        Dim Farbe As Brush
        Dim Unsichtbar As Boolean
        Dim Haltebogen As Boolean
    End Structure

    Public Structure Parallelen_Beschreibung
        Dim Noten_Nr As Integer
        Dim Parallele As Integer
        Dim Stimme1 As Integer
        Dim Stimme2 As Integer
        Dim Takt1 As Integer
        Dim Takt2 As Integer
    End Structure

    ''' <summary>
    ''' Layout in pixels. The note area starts at Abstand_Links + Vorzeichenplatz and is 2 ×
    ''' Taktgröße wide. A staff is 4 × Notenlinienzwischenraum high, and row 3 starts that height
    ''' plus Systemzwischenraum below row 1. With the defaults from Vorbereiten (5, 120, 330, 10,
    ''' 75, 75) the columns run from x 125 to 785 and row 3 starts at y 190.
    ''' </summary>
    Public Structure Style_Info
        Dim Notenlinienzwischenraum As Integer
        Dim Taktgröße As Integer
        Dim Abstand_Links As Integer
        Dim Abstand_Oben As Integer
        Dim Notenfarbe As Brush
        Dim Linienfarbe As System.Drawing.Color
        Dim Liniendicke As Integer
        Dim Systemzwischenraum As Integer
        Dim Vorzeichenplatz As Integer
        Dim Ausgewählt_Color As Brush
    End Structure

    ''' <summary>
    ''' Pitch (Sel_Ton 1 to 7 and Sel_Okt) and row (Sel_Sys 1 or 3) under the pointer.
    ''' NotenControl_MouseMove computes them, and NotenControl_MouseDown uses them to write or find
    ''' a note.
    ''' </summary>
    Private Sel_Okt As Integer = 0
    Private Sel_Ton As Integer = 0
    Private Sel_Sys As Integer = 0

    ''' <summary>
    ''' Clickable box per position on the function line. Only Load_Tonsatz_Editor_Modus and
    ''' btn_anzahl_noten_ok_Click allocate it, and while it is Nothing OnPaint draws no boxes.
    ''' OnPaint recomputes every box on each paint.
    ''' </summary>
    Private Funktion_Editier_Bereich() As Rectangle
    ''' <summary>
    ''' Accidental per scale step 1 to 7 (c to h): 0 none, 1 sharp, 2 flat, index 0 unused.
    ''' VZ_Gesamt is the scratch table the key routines fill, and VZ1 and VZ2 are the key tables of
    ''' rows 1 and 3. VZ_takt(row, step) is the state within the current bar, which OnPaint updates
    ''' as it draws.
    ''' </summary>
    Private VZ_Gesamt(7) As Byte
    Private VZ1(7) As Byte
    Private VZ2(7) As Byte
    Private VZ_takt(4, 7) As Byte
    ''' <summary>
    ''' Accidental picked with btn_kreuz (1) or btn_b (2), or 0 for none. Add_Note stores it with
    ''' the next note and then resets it and both buttons, so it applies to one note only.
    ''' </summary>
    Private VZ As Integer = 0

    ''' <summary>
    ''' Last pointer position; OnPaint shows an error's texts when this lies on its mark.
    ''' </summary>
    Private Mausposition As Point = Nothing

    Private Style As Style_Info

    Public ts_parallelen(0) As Parallelen_Beschreibung

    ''' <summary>
    ''' Notes indexed (row, position, voice): rows 1 and 3 are drawn and edited, positions run 1 to
    ''' 100 and voices 1 to 5, with index 0 unused in each dimension. Anzahl_Noten must stay at or
    ''' below 100. The 3-D Load_Tonsatz_Manuell replaces this array with the caller's. ts_lösen and
    ''' the checkers are handed this array, so they work on the same notes the control shows.
    ''' </summary>
    Public TaktNoten(4, 100, 5) As Noten_Info
    Private Zeichensatz As Zeichensatz_info
    ''' <summary>
    ''' Number of positions; every per-position array runs from 1 to it. OnPaint divides the width
    ''' by at least 1. NotenControl_MouseMove divides by it directly, which for 0 gives an infinite
    ''' column width and so Sel_Note 0.
    ''' </summary>
    Private Anzahl_Noten As Integer
    Private TPos(4, 4) As Integer

    ''' <summary>
    ''' Functions per position, with index 0 unused. The Manuell loaders take the caller's array as
    ''' it is, so OnPaint loops only up to its length minus one.
    ''' </summary>
    Public Funktionen() As Funktionseigenschaft
    Public ts_fehlerliste() As Fehler_Info
    ''' <summary>
    ''' Left x of each position's column in control pixels: Abstand_Links + Vorzeichenplatz + (a −
    ''' 1) × 2 × Taktgröße / Anzahl_Noten. The print handlers use it to place answer lines and
    ''' labels. Only the Manuell loaders fill it; the file loaders just size it, which leaves zeros.
    ''' </summary>
    Public ts_symbol_locations() As Integer

    ''' <summary>
    ''' The pointer handlers are attached here with AddHandler rather than through a Handles clause.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Mono sizes a ToolStripTextBox by its text (0 px while empty); these keep the designed widths.
        txt_anzahl_noten.TextBox.MinimumSize = New Size(25, 0)
        txt_anzahl_noten.TextBox.MaximumSize = New Size(25, 0)
        txt_taktstriche.TextBox.MinimumSize = New Size(100, 0)
        txt_taktstriche.TextBox.MaximumSize = New Size(100, 0)
        AddHandler Me.MouseMove, AddressOf NotenControl_MouseMove
        AddHandler Me.MouseDown, AddressOf NotenControl_MouseDown
    End Sub

    ''' <summary>
    ''' Passes through BackColor, which OnPaint also uses to clear the back buffer.
    ''' </summary>
    Public Property Hintergrundfarbe() As System.Drawing.Color
        Get
            Return Me.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Maps True to BorderStyle.FixedSingle and False to None; a Fixed3D border reads as False.
    ''' </summary>
    Public Property Rahmen() As Boolean
        Get
            If Me.BorderStyle = BorderStyle.FixedSingle Then
                Return True
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)

            If value = True Then
                Me.BorderStyle = BorderStyle.FixedSingle
                Exit Property
            End If

            Me.BorderStyle = BorderStyle.None

        End Set
    End Property

    ''' <summary>
    ''' Sets Takt only; nothing is redrawn until the next paint.
    ''' </summary>
    Public Property Taktart() As String
        Get
            Return Takt
        End Get
        Set(ByVal value As String)
            Takt = value
        End Set
    End Property

    ''' <summary>
    ''' Sets only row 1's clef; Notenschlüssel_Festlegen sets both rows. Vorbereiten overwrites it
    ''' with 0, so set it after Load and after the Manuell loaders.
    ''' </summary>
    Public Property Notenschlüssel() As Integer
        Get
            Return Schlüssel
        End Get
        Set(ByVal value As Integer)
            Schlüssel = value
        End Set
    End Property

    ''' <summary>
    ''' Both the getter and the setter run Editierbar_Ändern, so even reading the property brings
    ''' the toolbar's visibility in line with the flag.
    ''' </summary>
    Public Property Editierbar() As Boolean
        Get
            Editierbar = Editierbar_i
            Editierbar_Ändern()
        End Get
        Set(ByVal value As Boolean)
            Editierbar_i = value
            Editierbar_Ändern()
        End Set
    End Property

    ''' <summary>
    ''' Style_Info is a structure, so Get hands out a copy. Changing a field of the returned value
    ''' changes nothing here; a new layout takes effect only when the whole value is assigned back.
    ''' Vorbereiten resets Style on Load and in the Manuell loaders, which overwrites an earlier
    ''' assignment.
    ''' </summary>
    Public Property Erscheinung() As Style_Info
        Get
            Return Style
        End Get
        Set(ByVal value As Style_Info)
            Style = value
        End Set
    End Property


    Public Property Vier_Takte() As Boolean
        Get
            Return Viertakte
        End Get
        Set(ByVal value As Boolean)
            Viertakte = value
        End Set
    End Property

    Private Sub Editierbar_Ändern()

        If Editierbar_i = False Then
            ToolStrip1.Visible = False
        Else
            ToolStrip1.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Sets toolbar visibility and the writable voices for an exercise type, then repaints. Types 6
    ''' and 21 free voices 1, 2 and 4 and start on voice 1. Types 8, 12, 14, 15, 17 and -1 free only
    ''' voice 4 and start on it. Types 5, 7, 9 and 13 free none and disable the hand, delete and
    ''' clear buttons. Type 10 frees all five voices and shows btn_stimme_5; type 11 frees voices 1
    ''' to 4 and shows btn_stimme_5 disabled. Each branch sets only what it names, so everything
    ''' else keeps its earlier state, and other type numbers change nothing.
    ''' </summary>
    Private Sub Tonsatz_Editiermöglichkeiten_Einstellen(ByVal EinstellID As Integer)

        If EinstellID = 6 Or EinstellID = 21 Then
            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False

            Edit_Stimme = 1
            btn_stimme_1.Checked = True
            btn_stimme_2.Checked = False
            btn_stimme_3.Checked = False
            btn_stimme_4.Checked = False
            btn_stimme_5.Checked = False
            btn_hand.Checked = False

            Stimme_Editierbar(1) = True
            Stimme_Editierbar(4) = True
            Stimme_Editierbar(2) = True
            Stimme_Editierbar(3) = False
            btn_stimme_1.Enabled = True

            btn_stimme_2.Enabled = True
            btn_stimme_3.Enabled = False
            btn_stimme_4.Enabled = True

        ElseIf EinstellID = 12 Then
            Stimme_Editierbar(1) = False
            Stimme_Editierbar(4) = True
            Stimme_Editierbar(2) = False
            Stimme_Editierbar(3) = False

            btn_stimme_1.Enabled = False
            btn_stimme_2.Enabled = False
            btn_stimme_3.Enabled = False
            btn_stimme_4.Enabled = True

            Edit_Stimme = 4
            btn_stimme_1.Checked = False
            btn_stimme_2.Checked = False
            btn_stimme_3.Checked = False
            btn_stimme_4.Checked = True
            btn_stimme_5.Checked = False
            btn_hand.Checked = False

            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False
        ElseIf EinstellID = 8 Then
            Stimme_Editierbar(1) = False
            Stimme_Editierbar(4) = True
            Stimme_Editierbar(2) = False
            Stimme_Editierbar(3) = False

            btn_stimme_1.Enabled = False
            btn_stimme_2.Enabled = False
            btn_stimme_3.Enabled = False
            btn_stimme_4.Enabled = True

            Edit_Stimme = 4
            btn_stimme_1.Checked = False
            btn_stimme_2.Checked = False
            btn_stimme_3.Checked = False
            btn_stimme_4.Checked = True
            btn_stimme_5.Checked = False
            btn_hand.Checked = False


            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False
        ElseIf EinstellID = -1 Then
            ' Unlike the other branches, this one hides the print button and the check drop-down.
            ' It leaves ToolStripButton1 (playback) and ToolStripMenuItem2 (ts_lösen) as they are.
            ToolStripSeparator1.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton2.Visible = False

            Edit_Stimme = 4
            btn_stimme_1.Checked = False
            btn_stimme_2.Checked = False
            btn_stimme_3.Checked = False
            btn_stimme_4.Checked = True
            btn_stimme_5.Checked = False
            btn_hand.Checked = False

            ToolStripDropDownButton1.Visible = False


            Stimme_Editierbar(1) = False
            Stimme_Editierbar(4) = True
            Stimme_Editierbar(2) = False
            Stimme_Editierbar(3) = False

            btn_stimme_1.Enabled = False
            btn_stimme_2.Enabled = False
            btn_stimme_3.Enabled = False
            btn_stimme_4.Enabled = True
        ElseIf EinstellID = 14 Then
            Stimme_Editierbar(1) = False
            Stimme_Editierbar(4) = True
            Stimme_Editierbar(2) = False
            Stimme_Editierbar(3) = False

            btn_stimme_1.Enabled = False
            btn_stimme_2.Enabled = False
            btn_stimme_3.Enabled = False
            btn_stimme_4.Enabled = True

            Edit_Stimme = 4
            btn_stimme_1.Checked = False
            btn_stimme_2.Checked = False
            btn_stimme_3.Checked = False
            btn_stimme_4.Checked = True
            btn_stimme_5.Checked = False
            btn_hand.Checked = False


            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False
        ElseIf EinstellID = 15 Then
            Stimme_Editierbar(1) = False
            Stimme_Editierbar(4) = True
            Stimme_Editierbar(2) = False
            Stimme_Editierbar(3) = False

            btn_stimme_1.Enabled = False
            btn_stimme_2.Enabled = False
            btn_stimme_3.Enabled = False
            btn_stimme_4.Enabled = True

            Edit_Stimme = 4
            btn_stimme_1.Checked = False
            btn_stimme_2.Checked = False
            btn_stimme_3.Checked = False
            btn_stimme_4.Checked = True
            btn_stimme_5.Checked = False
            btn_hand.Checked = False


            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False

        ElseIf EinstellID = 17 Then
            Stimme_Editierbar(1) = False
            Stimme_Editierbar(4) = True
            Stimme_Editierbar(2) = False
            Stimme_Editierbar(3) = False

            btn_stimme_1.Enabled = False
            btn_stimme_2.Enabled = False
            btn_stimme_3.Enabled = False
            btn_stimme_4.Enabled = True

            Edit_Stimme = 4
            btn_stimme_1.Checked = False
            btn_stimme_2.Checked = False
            btn_stimme_3.Checked = False
            btn_stimme_4.Checked = True
            btn_stimme_5.Checked = False
            btn_hand.Checked = False


            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False

        ElseIf EinstellID = 13 Then
            Stimme_Editierbar(1) = False
            Stimme_Editierbar(4) = False
            Stimme_Editierbar(2) = False
            Stimme_Editierbar(3) = False

            btn_stimme_1.Enabled = False
            btn_stimme_2.Enabled = False
            btn_stimme_3.Enabled = False
            btn_stimme_4.Enabled = False

            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False

            ' Nothing may be written in these types, so selecting, deleting one note and clearing
            ' all are switched off too. Disabling ToolStripButton11 also stops Ctrl+Delete, whose
            ' last clear branch empties row 3 regardless of the voice flags.
            btn_hand.Enabled = False
            ToolStripButton10.Enabled = False
            ToolStripButton11.Enabled = False
        ElseIf EinstellID = 5 Then
            Stimme_Editierbar(1) = False
            Stimme_Editierbar(4) = False
            Stimme_Editierbar(2) = False
            Stimme_Editierbar(3) = False

            btn_stimme_1.Enabled = False
            btn_stimme_2.Enabled = False
            btn_stimme_3.Enabled = False
            btn_stimme_4.Enabled = False

            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False

            btn_hand.Enabled = False
            ToolStripButton10.Enabled = False
            ToolStripButton11.Enabled = False
        ElseIf EinstellID = 7 Then
            Stimme_Editierbar(1) = False
            Stimme_Editierbar(4) = False
            Stimme_Editierbar(2) = False
            Stimme_Editierbar(3) = False

            btn_stimme_1.Enabled = False
            btn_stimme_2.Enabled = False
            btn_stimme_3.Enabled = False
            btn_stimme_4.Enabled = False

            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False

            btn_hand.Enabled = False
            ToolStripButton10.Enabled = False
            ToolStripButton11.Enabled = False
        ElseIf EinstellID = 9 Then
            Stimme_Editierbar(1) = False
            Stimme_Editierbar(4) = False
            Stimme_Editierbar(2) = False
            Stimme_Editierbar(3) = False

            btn_stimme_1.Enabled = False
            btn_stimme_2.Enabled = False
            btn_stimme_3.Enabled = False
            btn_stimme_4.Enabled = False

            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False

            btn_hand.Enabled = False
            ToolStripButton10.Enabled = False
            ToolStripButton11.Enabled = False
        ElseIf EinstellID = 10 Then
            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False

            Edit_Stimme = 1
            btn_stimme_1.Checked = True
            btn_stimme_2.Checked = False
            btn_stimme_3.Checked = False
            btn_stimme_4.Checked = False
            btn_stimme_5.Checked = False
            btn_hand.Checked = False

            Stimme_Editierbar(1) = True
            Stimme_Editierbar(4) = True
            Stimme_Editierbar(2) = True
            Stimme_Editierbar(3) = True
            ' Voice 5 is writable only in type 10; its button is made visible here and in type 11.
            Stimme_Editierbar(5) = True
            btn_stimme_1.Enabled = True

            btn_stimme_2.Enabled = True
            btn_stimme_3.Enabled = True
            btn_stimme_4.Enabled = True
            btn_stimme_5.Enabled = True

            btn_stimme_5.Visible = True
        ElseIf EinstellID = 11 Then
            ToolStripMenuItem2.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripButton1.Visible = False
            ToolStripSeparator1.Visible = False

            Edit_Stimme = 1
            btn_stimme_1.Checked = True
            btn_stimme_2.Checked = False
            btn_stimme_3.Checked = False
            btn_stimme_4.Checked = False
            btn_stimme_5.Checked = False
            btn_hand.Checked = False

            Stimme_Editierbar(1) = True
            Stimme_Editierbar(4) = True
            Stimme_Editierbar(2) = True
            Stimme_Editierbar(3) = True
            Stimme_Editierbar(5) = False
            btn_stimme_1.Enabled = True
            btn_stimme_2.Enabled = True
            btn_stimme_3.Enabled = True
            btn_stimme_4.Enabled = True
            btn_stimme_5.Enabled = False

            btn_stimme_5.Visible = True
        End If
      
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Removes the selected note when the exercise allows it. The type checks run before the
    ''' empty-selection test and read an all-zero selection as row 0, position 0, which none of them
    ''' refuse, so an empty selection still reaches the message. Type 8 keeps odd positions, which
    ''' the 1-D Load_Tonsatz_Manuell fills; types 15 and 17 keep row 1, and type 21 keeps row 3.
    ''' Only Belegt and Bereich are cleared; the note's other fields stay in the array.
    ''' </summary>
    Private Sub Delete_Note()

        If Editierbar_i = False Then Exit Sub
        If Tonsatz_Aufgabentyp = 8 And Selektierung.Y Mod 2 > 0 Then Exit Sub

        If Tonsatz_Aufgabentyp = 15 And Selektierung.X = 1 Then
            Exit Sub
        End If

        If Tonsatz_Aufgabentyp = 17 And Selektierung.X = 1 Then
            Exit Sub
        End If

        If Tonsatz_Aufgabentyp = 21 And Selektierung.X = 3 Then Exit Sub

        If Selektierung = Nothing Then
            MsgBox(md_language.Übersetzen(513), vbInformation, md_language.Übersetzen(514))
            Exit Sub
        End If


        ' The voice lock is tested last, so it also applies to a note the hand tool selected in a
        ' locked voice.
        If Stimme_Editierbar(Selektierung.Width) = False Then Exit Sub

        TaktNoten(Selektierung.X, Selektierung.Y, Selektierung.Width).Belegt = False
        TaktNoten(Selektierung.X, Selektierung.Y, Selektierung.Width).Bereich = Nothing
        Selektierung = Nothing
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Sets the clefs of rows 1 and 3; Nr2 defaults to 3. No repaint follows, and Vorbereiten
    ''' resets both clefs, so call this after Load and after the Manuell loaders.
    ''' </summary>
    Public Sub Notenschlüssel_Festlegen(ByVal Nr1 As Integer, Optional ByVal Nr2 As Integer = 3)
        Schlüssel = Nr1
        Schlüssel2 = Nr2

    End Sub

    ''' <summary>
    ''' Gives both rows the same key. The table holds, per step 1 to 7, the accidental the key
    ''' implies: for Tonart 3, steps 1, 4 and 5 (c, f, g) become 1; for Tonart -2, steps 3 and 7 (e,
    ''' h) become 2. A value outside -7 to 7 leaves every step at 0, while Tonart_i still holds it.
    ''' </summary>
    Private Sub Set_Tonart(ByVal Tonart As Integer)

        Tonart_i = Tonart
        Tonart_i2 = Tonart

        For a As Integer = 1 To 7
            VZ_Gesamt(a) = 0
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
        ' These assignments copy the array reference, so VZ1, VZ2 and VZ_Gesamt are then one array
        ' and both rows read the same table. Set_Multiple_Tonart uses Clone because it refills
        ' VZ_Gesamt between the two rows.
        VZ1 = VZ_Gesamt
        VZ2 = VZ_Gesamt
    End Sub

    ''' <summary>
    ''' Gives rows 1 and 3 their own keys, building each table the way Set_Tonart does; it does not
    ''' repaint.
    ''' </summary>
    Public Sub Set_Multiple_Tonart(ByVal Tonart1 As Integer, ByVal Tonart2 As Integer)

        Tonart_i = Tonart1
        Tonart_i2 = Tonart2

        For a As Integer = 1 To 7
            VZ_Gesamt(a) = 0
        Next

        Select Case Tonart1
            Case -7
                VZ_Gesamt(1) = 2
                VZ_Gesamt(2) = 2
                VZ_Gesamt(3) = 2
                VZ_Gesamt(4) = 2
                VZ_Gesamt(5) = 2
                VZ_Gesamt(6) = 2
                VZ_Gesamt(7) = 2
            Case 7
                VZ_Gesamt(1) = 1
                VZ_Gesamt(2) = 1
                VZ_Gesamt(3) = 1
                VZ_Gesamt(4) = 1
                VZ_Gesamt(5) = 1
                VZ_Gesamt(6) = 1
                VZ_Gesamt(7) = 1
            Case -6
                VZ_Gesamt(1) = 2
                VZ_Gesamt(2) = 2
                VZ_Gesamt(3) = 2
                VZ_Gesamt(5) = 2
                VZ_Gesamt(6) = 2
                VZ_Gesamt(7) = 2
            Case 6
                VZ_Gesamt(1) = 1
                VZ_Gesamt(2) = 1
                VZ_Gesamt(3) = 1
                VZ_Gesamt(4) = 1
                VZ_Gesamt(5) = 1
                VZ_Gesamt(6) = 1
            Case -5
                VZ_Gesamt(2) = 2
                VZ_Gesamt(3) = 2
                VZ_Gesamt(5) = 2
                VZ_Gesamt(6) = 2
                VZ_Gesamt(7) = 2
            Case 5
                VZ_Gesamt(1) = 1
                VZ_Gesamt(2) = 1
                VZ_Gesamt(4) = 1
                VZ_Gesamt(5) = 1
                VZ_Gesamt(6) = 1
            Case -4
                VZ_Gesamt(2) = 2
                VZ_Gesamt(3) = 2
                VZ_Gesamt(6) = 2
                VZ_Gesamt(7) = 2
            Case 4
                VZ_Gesamt(1) = 1
                VZ_Gesamt(2) = 1
                VZ_Gesamt(4) = 1
                VZ_Gesamt(5) = 1
            Case -3
                VZ_Gesamt(3) = 2
                VZ_Gesamt(6) = 2
                VZ_Gesamt(7) = 2
            Case 3
                VZ_Gesamt(1) = 1
                VZ_Gesamt(4) = 1
                VZ_Gesamt(5) = 1
            Case -2
                VZ_Gesamt(3) = 2
                VZ_Gesamt(7) = 2
            Case 2
                VZ_Gesamt(1) = 1
                VZ_Gesamt(4) = 1
            Case -1
                VZ_Gesamt(7) = 2
            Case 1
                VZ_Gesamt(4) = 1
        End Select
        VZ1 = VZ_Gesamt.Clone

        For a As Integer = 1 To 7
            VZ_Gesamt(a) = 0
        Next a

        Select Case Tonart2
            Case -7
                VZ_Gesamt(1) = 2
                VZ_Gesamt(2) = 2
                VZ_Gesamt(3) = 2
                VZ_Gesamt(4) = 2
                VZ_Gesamt(5) = 2
                VZ_Gesamt(6) = 2
                VZ_Gesamt(7) = 2
            Case 7
                VZ_Gesamt(1) = 1
                VZ_Gesamt(2) = 1
                VZ_Gesamt(3) = 1
                VZ_Gesamt(4) = 1
                VZ_Gesamt(5) = 1
                VZ_Gesamt(6) = 1
                VZ_Gesamt(7) = 1
            Case -6
                VZ_Gesamt(1) = 2
                VZ_Gesamt(2) = 2
                VZ_Gesamt(3) = 2
                VZ_Gesamt(5) = 2
                VZ_Gesamt(6) = 2
                VZ_Gesamt(7) = 2
            Case 6
                VZ_Gesamt(1) = 1
                VZ_Gesamt(2) = 1
                VZ_Gesamt(3) = 1
                VZ_Gesamt(4) = 1
                VZ_Gesamt(5) = 1
                VZ_Gesamt(6) = 1
            Case -5
                VZ_Gesamt(2) = 2
                VZ_Gesamt(3) = 2
                VZ_Gesamt(5) = 2
                VZ_Gesamt(6) = 2
                VZ_Gesamt(7) = 2
            Case 5
                VZ_Gesamt(1) = 1
                VZ_Gesamt(2) = 1
                VZ_Gesamt(4) = 1
                VZ_Gesamt(5) = 1
                VZ_Gesamt(6) = 1
            Case -4
                VZ_Gesamt(2) = 2
                VZ_Gesamt(3) = 2
                VZ_Gesamt(6) = 2
                VZ_Gesamt(7) = 2
            Case 4
                VZ_Gesamt(1) = 1
                VZ_Gesamt(2) = 1
                VZ_Gesamt(4) = 1
                VZ_Gesamt(5) = 1
            Case -3
                VZ_Gesamt(3) = 2
                VZ_Gesamt(6) = 2
                VZ_Gesamt(7) = 2
            Case 3
                VZ_Gesamt(1) = 1
                VZ_Gesamt(4) = 1
                VZ_Gesamt(5) = 1
            Case -2
                VZ_Gesamt(3) = 2
                VZ_Gesamt(7) = 2
            Case 2
                VZ_Gesamt(1) = 1
                VZ_Gesamt(4) = 1
            Case -1
                VZ_Gesamt(7) = 2
            Case 1
                VZ_Gesamt(4) = 1
        End Select
        VZ2 = VZ_Gesamt.Clone

    End Sub

    ''' <summary>
    ''' Ctrl+Delete clears the whole exercise after a confirmation, and Delete alone removes the
    ''' selected note. Each works only while its toolbar button (ToolStripButton11 or
    ''' ToolStripButton10) is enabled and visible, so the keyboard follows the same per-type rules
    ''' as the toolbar.
    ''' </summary>
    Private Sub ctl_tonsatz_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        If e.KeyCode = Keys.Delete And e.Control = True Then
            If Me.ToolStripButton11.Enabled = True And Me.ToolStripButton11.Visible = True Then

                If Editierbar_i = False Then Exit Sub
                ' What is cleared depends on the type. Type 8 removes the even positions of voice
                ' 4 in row 1, and types 15 and 17 remove row 3's voice 1. Type 21 removes every
                ' voice of row 1 plus the errors. Any other type removes the error texts, the
                ' writable voices of row 1 and every voice of row 3.
                If MsgBox(md_language.Übersetzen(515), vbQuestion + vbYesNo, md_language.Übersetzen(514)) = vbYes Then


                    If Tonsatz_Aufgabentyp = 8 Then
                        For a = 2 To Anzahl_Noten Step 2
                            TaktNoten(1, a, 4).Belegt = False
                        Next
                    ElseIf Tonsatz_Aufgabentyp = 15 Or Tonsatz_Aufgabentyp = 17 Then
                        For a = 1 To Anzahl_Noten
                            TaktNoten(3, a, 1).Belegt = False
                        Next
                    ElseIf Tonsatz_Aufgabentyp = 21 Then
                        For a = 1 To Anzahl_Noten
                            ts_fehlerliste(a).Fehler = False
                            ts_fehlerliste(a).Beschreibung = New Collection
                            ts_fehlerliste(a).Beschreibung.Clear()
                            For b = 1 To 1
                                For c = 1 To 5
                                    TaktNoten(b, a, c).Belegt = False
                                Next c
                            Next b
                        Next a
                    Else

                        For a = 1 To Anzahl_Noten
                            ts_fehlerliste(a).Beschreibung = New Collection
                            ts_fehlerliste(a).Beschreibung.Clear()
                            For b = 1 To 4 Step 2
                                For c = 1 To 5
                                    If Stimme_Editierbar(c) = True Or b >= 3 Then
                                        TaktNoten(b, a, c).Belegt = False
                                    End If
                                Next c
                            Next b
                        Next a
                    End If
                    Me.Refresh()
                End If
            End If
        ElseIf e.KeyCode = Keys.Delete And ToolStripButton10.Enabled = True And ToolStripButton10.Visible = True Then
            Delete_Note()
        End If
    End Sub

    ''' <summary>
    ''' Translates the toolbar texts, then calls Vorbereiten, which the Manuell loaders call again
    ''' later.
    ''' </summary>
    Private Sub NotenControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ToolStripLabel1.Text = md_language.Übersetzen(516)

        ToolStripButton10.Text = md_language.Übersetzen(517)
        ToolStripButton11.Text = md_language.Übersetzen(518)

        ToolStripDropDownButton1.Text = md_language.Übersetzen(519)
        ToolStripMenuItem1.Text = md_language.Übersetzen(520)
        ToolStripMenuItem2.Text = md_language.Übersetzen(521)
        ToolStripButton1.Text = md_language.Übersetzen(522)
        ToolStripButton2.Text = md_language.Übersetzen(523)
        ToolStripButton14.Text = md_language.Übersetzen(524)

        btn_speichern.Text = md_language.Übersetzen(586)
        btn_neu.Text = md_language.Übersetzen(587)
        ToolStripLabel2.Text = md_language.Übersetzen(588)
        btn_anzahl_noten_ok.Text = md_language.Übersetzen(190)
        ToolStripLabel3.Text = md_language.Übersetzen(589)
        txt_taktstriche_ok.Text = md_language.Übersetzen(190)

        Vorbereiten()

    End Sub

    ''' <summary>
    ''' Sets the icons, the default clefs (row 1 code 0, row 3 code 3), the symbol characters and
    ''' the default Style. It overwrites Schlüssel, Schlüssel2 and Style each time and runs on Load
    ''' and again in both Load_Tonsatz_Manuell overloads, so clefs or an Erscheinung set before
    ''' those calls are lost.
    ''' </summary>
    Private Sub Vorbereiten()

        ToolStripButton10.Image = frm_main.main_imagelist.Images("cross-script.png")
        ToolStripButton11.Image = frm_main.main_imagelist.Images("cross-script.png")
        ToolStripButton1.Image = frm_main.main_imagelist.Images("control.png")
        ToolStripDropDownButton1.Image = frm_main.main_imagelist.Images("tick.png")
        ToolStripButton2.Image = frm_main.main_imagelist.Images("printer.png")
        ToolStripButton14.Image = frm_main.main_imagelist.Images("question.png")
        btn_hand.Image = frm_main.main_imagelist.Images("hand-point-090.png")

        ToolStripMenuItem1.Image = frm_main.main_imagelist.Images("paint-brush.png")
        ToolStripMenuItem2.Image = frm_main.main_imagelist.Images("document-music.png")

        btn_speichern.Image = frm_main.main_imagelist.Images("disk.png")
        btn_neu.Image = frm_main.main_imagelist.Images("document.png")

        btn_anzahl_noten_ok.Image = frm_main.main_imagelist.Images("tick.png")
        txt_taktstriche_ok.Image = frm_main.main_imagelist.Images("tick.png")

        btn_viertel.Text = "±"
        btn_halbe.Text = "°"
        btn_ganze.Text = "¬"

        Schlüssel = 0
        Schlüssel2 = 3
        Viertakte = True

        Zeichensatz.Ganze = Chr(140)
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
        Zeichensatz.viertel_kl = "·"c
        Zeichensatz.achtel_kl = "·"c
        Zeichensatz.sechzehntel_kl = "·"c

        ' Together with the empty OnPaintBackground, these styles leave every pixel to OnPaint.
        ' OnPaint draws a full frame into _backBuffer first, so the control is not erased between
        ' frames.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)

        ToolStrip1.Cursor = System.Windows.Forms.Cursors.Arrow
        ' Worked layout with these values: staff 1 spans y 75 to 115 and row 3 starts at 75 + 40 +
        ' 75 = 190. OnPaint's function line starts at 75 + 2 × 115 − 37.5 = 267.5, which is
        ' rounded to 268.
        Style.Abstand_Links = 5
        Style.Abstand_Oben = 75
        Style.Liniendicke = 1
        Style.Linienfarbe = Color.FromArgb(80, 80, 80)
        Style.Notenfarbe = Brushes.Black
        Style.Notenlinienzwischenraum = 10
        Style.Taktgröße = 330
        Style.Systemzwischenraum = 75
        Style.Vorzeichenplatz = 120
        Style.Ausgewählt_Color = Brushes.Blue

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Draws the sheet into _backBuffer, which the print pages copy, and puts it on screen. The
    ''' layout is the one NotenControl_MouseMove reads: positions are columns 2 × Taktgröße /
    ''' Anzahl_Noten wide from Abstand_Links + Vorzeichenplatz, row 1 is the staff at Abstand_Oben,
    ''' row 3 lies Systemhöhe lower when the control is tall enough, and the function line lies
    ''' below row 3 when there is room for it. Clefs are their letters and accidentals and notes are
    ''' shapes, so nothing depends on the music font being installed.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' Until Vorbereiten has set the layout in Style there is nothing to draw.
        If Me.ClientSize.Width < 1 Or Me.ClientSize.Height < 1 Or Style.Notenlinienzwischenraum < 1 Then Exit Sub
        ' The buffer follows the client size; its Graphics is kept in Grf_Tonsatz.
        If _backBuffer Is Nothing OrElse _backBuffer.Size <> Me.ClientSize Then
            ' The old Graphics was made from the old bitmap, so it is released first and a new one
            ' is created over the new bitmap.
            If Grf_Tonsatz IsNot Nothing Then Grf_Tonsatz.Dispose()
            If _backBuffer IsNot Nothing Then _backBuffer.Dispose()
            _backBuffer = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height)
            Grf_Tonsatz = Graphics.FromImage(_backBuffer)
            Grf_Tonsatz.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        End If

        Dim g As Graphics = Grf_Tonsatz
        Dim Zwischenraum As Integer = Style.Notenlinienzwischenraum
        Dim Links As Integer = Style.Abstand_Links + Style.Vorzeichenplatz
        Dim Rechts As Integer = Links + 2 * Style.Taktgröße
        ' Column width in pixels. With the default Taktgröße 330 and 8 positions it is 660 / 8 =
        ' 82.5, so position 3 starts at x 125 + 165 = 290.
        Dim Breite As Double = 2 * Style.Taktgröße / Math.Max(Anzahl_Noten, 1)
        ' Note heads sit near the left of their column, where ts_symbol_locations points.
        Dim Kopf_Versatz As Double = Math.Min(Breite / 2, 25) - 6
        Dim Systemhöhe As Integer = 4 * Zwischenraum + Style.Systemzwischenraum
        ' Top of the function line, half a Systemzwischenraum below row 3's staff. The defaults
        ' give 75 + 230 − 37.5 = 267.5, which CInt rounds to the even 268.
        Dim Funktion_Oben As Integer = CInt(Style.Abstand_Oben + 2 * Systemhöhe - Style.Systemzwischenraum / 2)
        Dim Linienstift As New Pen(Style.Linienfarbe, Style.Liniendicke)
        Dim Schlüsselfont As New Font("Times New Roman", 2.6F * Zwischenraum, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim Taktfont As New Font("Times New Roman", 2.2F * Zwischenraum, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim Mitte As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
        ' Steps in the order key signatures add them: sharps on f, c, g, d, a, e, h and flats on
        ' h, e, a, d, g, c, f. These are the same steps Set_Tonart marks for each count.
        Dim Kreuzfolge() As Integer = {4, 1, 5, 2, 6, 3, 7}
        Dim Bfolge() As Integer = {7, 3, 6, 2, 5, 1, 4}
        ' Per clef 0 to 3: the line of its letter and the shift of the key signature's highest
        ' place from the treble's (-5 for sharps, -3 for flats).
        Dim Schlüssellinie() As Integer = {2, 0, -2, -2}
        ' For clef 3 the sharps' highest place becomes -5 + 2 = -3 and the flats' becomes -3 + 2 =
        ' -1.
        Dim Kreuzversatz() As Integer = {0, 1, 1, 2}
        Dim Bversatz() As Integer = {0, 1, -1, 2}

        g.Clear(Me.BackColor)

        ' Row 3 shows under the same condition NotenControl_MouseMove uses.
        Dim Letzte_Zeile As Integer = 1
        ' With the defaults, row 3 appears only when the control is taller than 75 + 115 + 40 =
        ' 230 pixels.
        If Me.Height > Style.Abstand_Oben + Systemhöhe + 4 * Zwischenraum Then Letzte_Zeile = 3

        For Zeile As Integer = 1 To Letzte_Zeile Step 2
            ' Zeile \ 3 is 0 for row 1 and 1 for row 3, so their tops are 75 and 190 with the
            ' defaults.
            Dim Oben As Integer = Style.Abstand_Oben + (Zeile \ 3) * Systemhöhe
            Dim Zeilenschlüssel As Integer = Schlüssel
            Dim Zeilentonart As Integer = Tonart_i
            ' Row 3 reads its own clef, key and step table; after Set_Tonart both tables are the
            ' same array.
            Dim Zeilen_VZ() As Byte = VZ1
            If Zeile = 3 Then
                Zeilenschlüssel = Schlüssel2
                Zeilentonart = Tonart_i2
                Zeilen_VZ = VZ2
            End If
            Dim Verschiebung As Integer = 0
            ' Clef shift in staff places: a note's place from Get_ZwischenRaum_Nr minus this value
            ' gives its place on this row's staff.
            If Zeilenschlüssel = 1 Then Verschiebung = 6
            If Zeilenschlüssel = 2 Then Verschiebung = 8
            If Zeilenschlüssel = 3 Then Verschiebung = 12

            For Linie As Integer = 0 To 4
                g.DrawLine(Linienstift, Style.Abstand_Links, Oben + Linie * Zwischenraum, Rechts, Oben + Linie * Zwischenraum)
            Next
            g.DrawLine(Linienstift, Style.Abstand_Links, Oben, Style.Abstand_Links, Oben + 4 * Zwischenraum)
            ' Mid picks G, C, C or F for clef 0 to 3. Schlüssellinie puts the letter on place 2, 0
            ' or -2: the second line from the bottom, the middle line or the second line from the
            ' top.
            g.DrawString(Mid("GCCF", Zeilenschlüssel + 1, 1), Schlüsselfont, Style.Notenfarbe, Style.Abstand_Links + 17, Oben + Get_Noten_Pos(Schlüssellinie(Zeilenschlüssel)), Mitte)

            For a As Integer = 0 To Math.Min(Math.Abs(Zeilentonart), 7) - 1
                Dim Stufe, Oberste As Integer
                If Zeilentonart > 0 Then
                    Stufe = Kreuzfolge(a)
                    Oberste = -5 + Kreuzversatz(Zeilenschlüssel)
                Else
                    Stufe = Bfolge(a)
                    Oberste = -3 + Bversatz(Zeilenschlüssel)
                End If
                ' The step goes to the one of the seven places from Oberste down that it names.
                Dim Platz As Integer = Oberste + ((7 - Stufe - Verschiebung - Oberste) Mod 7 + 7) Mod 7
                ' Worked for the treble clef with sharps, where Oberste is -5. The first sharp,
                ' step 4, gives ((7 − 4 − 0 + 5) Mod 7 + 7) Mod 7 = 1 and so place -4, the top
                ' line (f''). The second, step 1, gives place -1 (c''), and the third, step 5,
                ' gives place -5 (g''). Each sign sits 9 pixels right of the one before.
                Zeichne_Vorzeichen(g, Style.Notenfarbe, IIf(Zeilentonart > 0, 1, 2), Style.Abstand_Links + 35 + 9 * a, Oben + Get_Noten_Pos(Platz))
            Next

            If IsNumeric(Takt) AndAlso Len(Takt) >= 2 Then
                ' "34" draws 3 centred on the second line and 4 on the fourth, 12 pixels left of
                ' the note area.
                g.DrawString(Mid(Takt, 1, Len(Takt) - 1), Taktfont, Style.Notenfarbe, Links - 12, Oben + Zwischenraum, Mitte)
                g.DrawString(Mid(Takt, Len(Takt)), Taktfont, Style.Notenfarbe, Links - 12, Oben + 3 * Zwischenraum, Mitte)
            End If

            For a As Integer = 1 To Anzahl_Noten
                ' The barline sits at the right edge of position a, x = Links + Breite × a.
                If Taktstrich(a) = True Then g.DrawLine(Linienstift, CInt(Links + Breite * a), Oben, CInt(Links + Breite * a), Oben + 4 * Zwischenraum)
            Next

            For a As Integer = 1 To Anzahl_Noten
                ' Accidentals hold up to the next barline; each bar starts from the key.
                If a = 1 OrElse Taktstrich(a - 1) = True Then
                    ' Start of a bar: this row's key table is copied step by step, so accidentals
                    ' written in the previous bar no longer count.
                    For s As Integer = 1 To 7
                        VZ_takt(Zeile, s) = Zeilen_VZ(s)
                    Next
                End If
                ' Head x is the column start plus Kopf_Versatz, which is Min(Breite / 2, 25) − 6;
                ' for a Breite of 82.5 that is 19 pixels.
                Dim Kopf_X As Integer = CInt(Links + Breite * (a - 1) + Kopf_Versatz)
                ' All stems at a position point one way: up when its notes lie low on average.
                Dim Summe As Integer = 0
                For Stimme As Integer = 1 To 5
                    ' Places grow downwards, so a positive sum means the notes lie below the
                    ' middle line on average, and Summe >= 0 gives upward stems. For example,
                    ' places 3 and −1 sum to 2 (stems up), and −4 and 1 sum to −3 (stems down).
                    If TaktNoten(Zeile, a, Stimme).Belegt = True Then Summe += Get_ZwischenRaum_Nr(TaktNoten(Zeile, a, Stimme).Oktave, TaktNoten(Zeile, a, Stimme).Tonhöhe) - Verschiebung
                Next
                For Stimme As Integer = 1 To 5
                    Dim Note As Noten_Info = TaktNoten(Zeile, a, Stimme)
                    If Note.Belegt = True And Note.Unsichtbar = False Then
                        ' Worked: c' (Oktave 0, Tonhöhe 1) is place 6, one ledger line below the
                        ' staff in the treble clef. In the bass clef (shift 12) it is place −6,
                        ' one ledger line above.
                        Dim Platz As Integer = Get_ZwischenRaum_Nr(Note.Oktave, Note.Tonhöhe) - Verschiebung
                        Dim Farbe As Brush = Note.Farbe
                        If Farbe Is Nothing Then Farbe = Style.Notenfarbe
                        ' The selection colour wins over the note's own colour.
                        If Selektierung.X = Zeile And Selektierung.Y = a And Selektierung.Width = Stimme Then Farbe = Style.Ausgewählt_Color
                        Zeichne_Hilfslinien(g, Linienstift, Kopf_X, Oben, Platz)
                        ' An accidental is drawn only where it differs from what the bar so far
                        ' implies for that step, and the new value is then remembered. In G major
                        ' an f# needs no sign, an f gets a natural, and an f# after that f gets
                        ' its sharp again. The state is kept per step, not per octave.
                        If Note.Vorzeichen <> VZ_takt(Zeile, Note.Tonhöhe) Then
                            Zeichne_Vorzeichen(g, Farbe, Note.Vorzeichen, Kopf_X - 11, Oben + Get_Noten_Pos(Platz))
                            VZ_takt(Zeile, Note.Tonhöhe) = Note.Vorzeichen
                        End If
                        ' Storing the drawn head rectangle keeps Bereich in line with the current
                        ' layout after each paint.
                        TaktNoten(Zeile, a, Stimme).Bereich = Zeichne_Note(g, Farbe, Note.Dauer, Kopf_X, Oben + Get_Noten_Pos(Platz), Platz, Summe >= 0)
                    End If
                Next
            Next
        Next

        ' The note the mouse would write, where the active voice may be written.
        If Notenbereich_Ausgewählt = True And Editierbar_i = True AndAlso Edit_Stimme > 0 AndAlso Stimme_Editierbar(Edit_Stimme) = True Then
            ' The preview head uses the same Kopf_Versatz as written notes, so up to rounding it
            ' sits where a click would put the note.
            Dim Kopf_X As Integer = CInt(Snipp_In.X + Kopf_Versatz)
            Zeichne_Hilfslinien(g, Pens.LightSteelBlue, Kopf_X, Style.Abstand_Oben + (Sel_Sys \ 3) * Systemhöhe, Maus_Ton_Pos)
            ' An alpha of 110 out of 255 keeps notes under the preview visible.
            g.FillEllipse(New SolidBrush(Color.FromArgb(110, Color.Blue)), Kopf_X, Snipp_In.Y - 4, 12, 9)
        End If

        ' Function line: the function, its additions stacked to its right (the figures alone when
        ' there is no function, as for Generalbass) and the bass tone below it.
        If Me.Height >= Funktion_Oben + 30 And Funktionen IsNot Nothing Then
            Dim Funktionsfont As New Font("Arial", 12, FontStyle.Bold)
            Dim Zusatzfont As New Font("Arial", 8)
            ' Loops only as far as both the positions and the Funktionen array reach.
            For a As Integer = 1 To Math.Min(Anzahl_Noten, Funktionen.Length - 1)
                Dim X As Integer = CInt(Links + Breite * (a - 1) + Kopf_Versatz) - 2
                Dim Breite_Funktion As Single = 0
                If Funktionen(a).Funktion <> "" Then
                    g.DrawString(Funktionen(a).Funktion, Funktionsfont, Style.Notenfarbe, X, Funktion_Oben + 6)
                    ' The additions start where the function text ends, tucked in by 3 pixels;
                    ' with no function text they start at X.
                    Breite_Funktion = g.MeasureString(Funktionen(a).Funktion, Funktionsfont).Width - 3
                End If
                If Funktionen(a).Zusatz IsNot Nothing Then
                    For z As Integer = 0 To Funktionen(a).Zusatz.Length - 1
                        ' Additions z = 0, 1 and 2 start at Funktion_Oben + 2, 11 and 20, just
                        ' above the bass tone at Funktion_Oben + 25.
                        g.DrawString(Trim(Funktionen(a).Zusatz(z)), Zusatzfont, Style.Notenfarbe, X + Breite_Funktion, Funktion_Oben + 2 + 9 * z)
                    Next
                End If
                ' Concatenating "" turns a Nothing Basston into an empty string for DrawString.
                g.DrawString(Funktionen(a).Basston & "", Zusatzfont, Style.Notenfarbe, X + 2, Funktion_Oben + 25)

                ' Editor mode: the box a click opens frm_ts_fkt for, framed under the mouse.
                If Funktion_Editier_Bereich IsNot Nothing AndAlso a < Funktion_Editier_Bereich.Length Then
                    ' The box covers the whole column, 40 pixels down from the function line's
                    ' top. NotenControl_MouseDown finds the position from Sel_Note, so the box
                    ' only marks it.
                    Funktion_Editier_Bereich(a) = New Rectangle(CInt(Links + Breite * (a - 1)), Funktion_Oben, CInt(Breite), 40)
                    ' Framed only for the hovered position, and only while the pointer is below
                    ' the note area.
                    If Sel_Note = a And Notenbereich_Ausgewählt = False Then
                        g.DrawRectangle(Pens.LightGray, Funktion_Editier_Bereich(a))
                        g.DrawImage(Icon_Bearbeiten, Funktion_Editier_Bereich(a).Right - 18, Funktion_Oben + 2)
                    End If
                End If
            Next
        End If

        ' Positions with errors get a mark above row 1; under the mouse it lists their texts,
        ' each entry being "icon|text".
        If ts_fehlerliste IsNot Nothing Then
            For a As Integer = 1 To Math.Min(Anzahl_Noten, ts_fehlerliste.Length - 1)
                If ts_fehlerliste(a).Fehler = True Then
                    ' The mark is 16 pixels square, 30 pixels above row 1's top line, and lines up
                    ' with the note heads.
                    Dim Marke As New Rectangle(CInt(Links + Breite * (a - 1) + Kopf_Versatz) - 2, Style.Abstand_Oben - 30, 16, 16)
                    g.FillEllipse(Brushes.Red, Marke)
                    g.DrawString("!", New Font("Arial", 9, FontStyle.Bold), Brushes.White, Marke, Mitte)
                    g.DrawImage(Icon_Achtung, Marke.Location)
                    If Marke.Contains(Mausposition) AndAlso ts_fehlerliste(a).Beschreibung IsNot Nothing AndAlso ts_fehlerliste(a).Beschreibung.Count > 0 Then
                        Dim Text As String = ""
                        For Each Eintrag As String In ts_fehlerliste(a).Beschreibung
                            ' Takes the text after the first "|". For an entry without "|", InStr
                            ' returns 0 and the whole entry is shown.
                            Text &= Mid(Eintrag, InStr(Eintrag, "|") + 1) & vbCrLf
                        Next
                        Dim Größe As SizeF = g.MeasureString(Text, Me.Font)
                        ' Keeps the box inside the right edge by moving it left when the text is
                        ' wider than the space after the mark.
                        Dim Kasten As New RectangleF(Math.Min(Marke.X, Me.ClientSize.Width - Größe.Width - 8), Marke.Bottom + 2, Größe.Width + 6, Größe.Height)
                        g.FillRectangle(Brushes.LightYellow, Kasten)
                        g.DrawRectangle(Pens.Gray, Kasten.X, Kasten.Y, Kasten.Width, Kasten.Height)
                        g.DrawString(Text, Me.Font, Brushes.Black, Kasten.X + 3, Kasten.Y + 2)
                    End If
                End If
            Next
        End If

        ' Copies the finished frame in one call; the frame stays in _backBuffer for printing.
        e.Graphics.DrawImageUnscaled(_backBuffer, 0, 0)

    End Sub

    ''' <summary>
    ''' Draws a note head with its left edge at X and its middle at Y, with the stem, flags and
    ''' dot of its duration code (as in Get_Schläge_Note), and returns the head's area. Codes 1 to
    ''' 3 get an open head and 1 no stem; 8 and 9 get one flag, 16 two; 3, 5 and 9 a dot, which
    ''' moves into the space above when the note sits on a line (even Platz).
    ''' </summary>
    Private Function Zeichne_Note(ByVal g As Graphics, ByVal Farbe As Brush, ByVal Dauer As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Platz As Integer, ByVal Hals_Oben As Boolean) As Rectangle
        ' The head is 12 × 9 pixels starting at Y − 4, so its centre lies half a pixel below Y.
        Dim Kopf As New Rectangle(X, Y - 4, 12, 9)
        Dim Stift As New Pen(Farbe, 1.5F)

        If Dauer >= 1 And Dauer <= 3 Then
            g.DrawEllipse(New Pen(Farbe, 2), Kopf)
        Else
            g.FillEllipse(Farbe, Kopf)
        End If

        If Dauer <> 1 Then
            Dim Hals_X As Integer = X + 1
            ' The stem is 32 pixels long: down on the head's left side by default, up on its right
            ' side when Hals_Oben is True.
            Dim Ende As Integer = Y + 32
            If Hals_Oben = True Then
                Hals_X = X + 11
                Ende = Y - 32
            End If
            g.DrawLine(Stift, Hals_X, Y, Hals_X, Ende)
            Dim Fähnchen As Integer = 0
            If Dauer = 8 Or Dauer = 9 Then Fähnchen = 1
            If Dauer = 16 Then Fähnchen = 2
            For f As Integer = 0 To Fähnchen - 1
                ' Math.Sign(Y − Ende) is +1 for an up stem and −1 for a down one. Each further
                ' flag therefore starts 7 pixels nearer the head and slants 12 pixels back towards
                ' it.
                Dim Start As Integer = Ende + 7 * f * Math.Sign(Y - Ende)
                g.DrawLine(Stift, Hals_X, Start, Hals_X + 8, Start + 12 * Math.Sign(Y - Ende))
            Next
        End If

        If Dauer = 3 Or Dauer = 5 Or Dauer = 9 Then
            Dim Punkt_Y As Integer = Y - 2
            ' Platz 0 (the middle line) is even, so its dot goes to Y − 7 instead of Y − 2, into
            ' the space above.
            If Platz Mod 2 = 0 Then Punkt_Y -= 5
            g.FillEllipse(Farbe, X + 15, Punkt_Y, 4, 4)
        End If

        Return Kopf
    End Function

    ''' <summary>
    ''' Draws an accidental about 8 pixels wide from X, centred on Y: 1 sharp, 2 flat, 0 natural.
    ''' </summary>
    Private Sub Zeichne_Vorzeichen(ByVal g As Graphics, ByVal Farbe As Brush, ByVal Art As Integer, ByVal X As Integer, ByVal Y As Integer)
        Dim Stift As New Pen(Farbe, 1)
        Dim Balken As New Pen(Farbe, 2)
        If Art = 1 Then
            g.DrawLine(Stift, X + 2, Y - 8, X + 2, Y + 9)
            g.DrawLine(Stift, X + 6, Y - 9, X + 6, Y + 8)
            g.DrawLine(Balken, X, Y - 2, X + 8, Y - 4)
            g.DrawLine(Balken, X, Y + 4, X + 8, Y + 2)
        ElseIf Art = 2 Then
            g.DrawLine(Stift, X + 1, Y - 11, X + 1, Y + 5)
            g.DrawBezier(Balken, X + 1, Y + 5, X + 10, Y, X + 8, Y - 6, X + 1, Y - 1)
        Else
            g.DrawLine(Stift, X + 1, Y - 9, X + 1, Y + 4)
            g.DrawLine(Stift, X + 7, Y - 4, X + 7, Y + 9)
            g.DrawLine(Balken, X + 1, Y - 3, X + 7, Y - 5)
            g.DrawLine(Balken, X + 1, Y + 5, X + 7, Y + 3)
        End If
    End Sub

    ''' <summary>
    ''' Draws the ledger lines a note at staff place Platz (as in Get_Noten_Pos) needs: every even
    ''' place from 6 outwards, above or below the staff that starts at Oben.
    ''' </summary>
    Private Sub Zeichne_Hilfslinien(ByVal g As Graphics, ByVal Stift As Pen, ByVal X As Integer, ByVal Oben As Integer, ByVal Platz As Integer)
        ' Worked: Platz −8 draws lines at places −6 and −8 above the staff, and Platz 7 draws one
        ' at place 6 below it. Any Platz from −5 to 5 draws none, because the loop starts at 6.
        For h As Integer = 6 To Math.Abs(Platz) Step 2
            Dim Y As Integer = Oben + Get_Noten_Pos(h * Math.Sign(Platz))
            g.DrawLine(Stift, X - 4, Y, X + 16, Y)
        Next
    End Sub
    
    ''' <summary>
    ''' Turns a pitch into the treble-clef staff place that Get_Noten_Pos takes: c is 6, each step
    ''' up is one less down to h at 0, and each octave up is 7 less. So h' (Oktave 0) is 0, the
    ''' middle line, and e'' is 4 − 7 = −3. A Tonnummer outside 1 to 7 counts like h.
    ''' </summary>
    Private Function Get_ZwischenRaum_Nr(ByVal Oktave As Integer, ByVal Tonnummer As Integer) As Integer
        Dim Z_Nr As Integer = 0
        If Tonnummer = 1 Then Z_Nr = 6
        If Tonnummer = 2 Then Z_Nr = 5
        If Tonnummer = 3 Then Z_Nr = 4
        If Tonnummer = 4 Then Z_Nr = 3
        If Tonnummer = 5 Then Z_Nr = 2
        If Tonnummer = 6 Then Z_Nr = 1
        If Tonnummer = 7 Then Z_Nr = 0
        Z_Nr = Z_Nr - CInt(Oktave * 7)
        Return Z_Nr
    End Function

    ''' <summary>
    ''' Length of a duration code, in units where code 16 is 1. Codes 1, 2, 4, 8 and 16 give 16, 8,
    ''' 4, 2 and 1. The dotted codes 3, 5 and 9 give one and a half times codes 2, 4 and 8, i.e. 12,
    ''' 6 and 3. Any other code gives 0.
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
    ''' Fixed vertical offset per symbol key; an unknown key gives 0.
    ''' </summary>
    Private Function Get_Symbol_Pos(ByVal Symboltyp As String) As Integer
        Dim Pos As Integer = 0
        If Symboltyp = "vs" Then Pos = -19
        If Symboltyp = "bs" Then Pos = -10
        If Symboltyp = "#" Then Pos = -21
        If Symboltyp = "az" Then Pos = -21
        If Symboltyp = "b" Then Pos = -25
        If Symboltyp = "ho" Then Pos = -33
        If Symboltyp = "hu" Then Pos = -13
        If Symboltyp = "kh" Then Pos = -33
        If Symboltyp = "kh2" Then Pos = -29
        Return Pos
    End Function

    ''' <summary>
    ''' Y offset from the staff's top line for a place counted in half gaps from the middle line.
    ''' With a gap of 10, place 0 gives 20 (middle line), −4 gives 0 (top line), 4 gives 40 (bottom
    ''' line) and 6 gives 50 (first ledger line below). For odd gaps, CInt rounds the half steps.
    ''' </summary>
    Private Function Get_Noten_Pos(ByVal Linie_Ab_Mitte As Integer) As Integer
        Dim NullPosition As Integer = Style.Notenlinienzwischenraum * 2
        Return CInt(NullPosition + Linie_Ab_Mitte * (Style.Notenlinienzwischenraum / 2))
    End Function

    ''' <summary>
    ''' Writes one note unless the exercise forbids that place; the type checks mirror Delete_Note.
    ''' Editor mode (-1) accepts only voice 4 of row 1 and takes the length from the checked length
    ''' button, copying it to voices 1 to 4 at that position. In row 3 the note always goes into
    ''' voice 1, with the length from Notendauer(0, Stelle). The note is played at once, and the
    ''' accidental buttons are reset.
    ''' </summary>
    Private Sub Add_Note(ByVal TaktNr As Integer, ByVal Stelle As Integer, ByVal Tonnummer As Integer, ByVal OktavNr As Integer, ByVal Vorzeichen As Integer, ByVal StimmNr As Integer)

        If Tonsatz_Aufgabentyp = 8 And Stelle Mod 2 > 0 Then Exit Sub

        If Tonsatz_Aufgabentyp = 15 And TaktNr = 1 Then
            Exit Sub
        End If

        If Tonsatz_Aufgabentyp = 17 And TaktNr = 1 Then
            Exit Sub
        End If

        If Tonsatz_Aufgabentyp = 21 And TaktNr = 3 Then Exit Sub

        ' Editor mode takes notes only in voice 4 of row 1, so the lower staff stays empty there.
        If Tonsatz_Aufgabentyp = -1 AndAlso (TaktNr = 3 Or StimmNr <> 4) Then
            Exit Sub
        End If

        If Tonsatz_Aufgabentyp = -1 Then
            Dim NotenLänge As Integer = -1
            If btn_ganze.Checked = True Then NotenLänge = 1
            If btn_halbe.Checked = True Then NotenLänge = 2
            If btn_viertel.Checked = True Then NotenLänge = 4
            ' With no length button checked, the note is refused with a message.
            If NotenLänge = -1 Then
                MsgBox(md_language.Übersetzen(593), vbInformation, md_language.Übersetzen(592))
                Exit Sub
            End If

            For a = 1 To 4
                Notendauer(a, Stelle) = NotenLänge
            Next
        End If

        If Editierbar_i = True Then

            If TaktNr = 3 Then StimmNr = 1
            Dim Dauer_Nr As Integer = StimmNr
            If TaktNr = 3 Then Dauer_Nr = 0

            TaktNoten(TaktNr, Stelle, StimmNr).Belegt = True
            TaktNoten(TaktNr, Stelle, StimmNr).Dauer = Notendauer(Dauer_Nr, Stelle)
            ' Written notes are DarkBlue while the loaders set Black, so the sheet shows which
            ' notes were added by hand.
            TaktNoten(TaktNr, Stelle, StimmNr).Farbe = Brushes.DarkBlue
            TaktNoten(TaktNr, Stelle, StimmNr).Oktave = OktavNr
            TaktNoten(TaktNr, Stelle, StimmNr).Tonhöhe = Tonnummer
            TaktNoten(TaktNr, Stelle, StimmNr).Vorzeichen = Vorzeichen

            ' Plays the pitch md_h1.Get_MIDI_Tonhöhe gives for octave, step and accidental, with
            ' 1000 passed as the length.
            md_h1.Play_Midi_Note(md_h1.Get_MIDI_Tonhöhe(OktavNr, Tonnummer, Vorzeichen), 1000)

        End If

        VZ = 0
        btn_kreuz.Checked = False
        btn_b.Checked = False

    End Sub

    ''' <summary>
    ''' Keeps what lies under the mouse for Paint and NotenControl_MouseDown. Positions are columns
    ''' 2 × Taktgröße / Anzahl_Noten wide from Abstand_Links + Vorzeichenplatz, as in
    ''' ts_symbol_locations. Row 1 is the staff at Abstand_Oben; row 3 lies four gaps plus
    ''' Systemzwischenraum lower and is taken below the middle of the space between them, if the
    ''' control is tall enough to show it. The staff step counts as in Get_Noten_Pos and is shifted
    ''' by the row's clef (0 treble, 1 alto, 2 tenor, 3 bass: middle line h', c', a, d) to the
    ''' numbering of Get_ZwischenRaum_Nr. Below row 3 by half a Systemzwischenraum lies the
    ''' function line, which is no note area.
    ''' </summary>
    Private Sub NotenControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim Links As Integer = Style.Abstand_Links + Style.Vorzeichenplatz
        Dim Breite As Double = 2 * Style.Taktgröße / Anzahl_Noten
        Dim Systemhöhe As Integer = 4 * Style.Notenlinienzwischenraum + Style.Systemzwischenraum
        Dim Oben As Integer = Style.Abstand_Oben
        Dim Zeilenschlüssel As Integer = Schlüssel

        Mausposition = e.Location

        Sel_Sys = 1
        ' With the defaults, the pointer counts as on row 3 below y = 75 + 115 − 37.5 = 152.5,
        ' midway between the staves, and only if the control is taller than 230 pixels.
        If e.Y > Oben + Systemhöhe - Style.Systemzwischenraum / 2 And Me.Height > Oben + Systemhöhe + 4 * Style.Notenlinienzwischenraum Then
            Sel_Sys = 3
            Oben = Oben + Systemhöhe
            Zeilenschlüssel = Schlüssel2
        End If

        ' Worked: a pointer at y 60 over row 1 (top 75, gap 10) gives (60 − 75 − 20) / 5 = −7. In
        ' the treble clef Z_Nr stays −7, so Sel_Ton = 7 − 0 = 7 and Sel_Okt = (7 − 7 + 7) \ 7 = 1.
        ' That is h'', the space above the first ledger line.
        Maus_Ton_Pos = CInt((e.Y - Oben - 2 * Style.Notenlinienzwischenraum) / (Style.Notenlinienzwischenraum / 2))
        Dim Z_Nr As Integer = Maus_Ton_Pos
        If Zeilenschlüssel = 1 Then Z_Nr = Z_Nr + 6
        If Zeilenschlüssel = 2 Then Z_Nr = Z_Nr + 8
        If Zeilenschlüssel = 3 Then Z_Nr = Z_Nr + 12
        ' VB's Mod keeps the sign of the left operand, so 7 is added and Mod applied again to get
        ' 0 to 6 for negative places too. Sel_Okt then reverses Get_ZwischenRaum_Nr.
        Sel_Ton = 7 - ((Z_Nr Mod 7) + 7) Mod 7
        Sel_Okt = (7 - Sel_Ton - Z_Nr) \ 7

        ' Int rounds down, so a pointer left of the note area gives 0 or less, and one past the
        ' last column gives a number above Anzahl_Noten; both leave Sel_Note at 0.
        Dim Stelle As Double = Int((e.X - Links) / Breite) + 1
        Sel_Note = 0
        If Stelle >= 1 And Stelle <= Anzahl_Noten Then Sel_Note = CInt(Stelle)
        ' The note area ends at the function line's top (267.5 with the defaults). Below it only
        ' Sel_Note stays set, which NotenControl_MouseDown reads as the function line.
        Notenbereich_Ausgewählt = Sel_Note > 0 And e.Y <= Style.Abstand_Oben + 2 * Systemhöhe - Style.Systemzwischenraum / 2

        If Notenbereich_Ausgewählt = True Then
            Snipp_In = New Point(CInt(Links + Breite * (Sel_Note - 1)), Oben + Get_Noten_Pos(Maus_Ton_Pos))
            ' The label shows the hovered pitch with the accidental picked in the toolbar, which
            ' is what a click would write.
            lbl_note.Text = Get_Ton_Name(Sel_Ton, Sel_Okt, VZ)
        Else
            Snipp_In = Nothing
            lbl_note.Text = ""
        End If

        ' Repaints on every move so that the preview and the error tooltip follow the pointer.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Left button only. With a voice chosen, writes the note under the mouse through Add_Note,
    ''' which takes the length and the rules of the exercise type; the accidental is the one picked
    ''' in the toolbar, not the key's. With the hand tool, selects the note of any voice at that
    ''' pitch, or clears the selection. In editor mode a click on the function line opens
    ''' frm_ts_fkt for that position.
    ''' </summary>
    Private Sub NotenControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button <> MouseButtons.Left Then Exit Sub

        ' Works out the position afresh, so a click needs no mouse move before it.
        NotenControl_MouseMove(sender, e)

        ' A valid position outside the note area is the function line.
        If Tonsatz_Aufgabentyp = -1 And Sel_Note > 0 And Notenbereich_Ausgewählt = False Then
            ' Fills frm_ts_fkt with the key, the mode and the current entries. txt_funktion starts
            ' empty and the old function is passed separately, so the function is replaced only
            ' when the dialog returns a new text.
            frm_ts_fkt.frm_ts_fkt_tonart = Tonart_i
            frm_ts_fkt.frm_ts_fkt_moll = (Tongeschlecht <> 0)
            frm_ts_fkt.frm_ts_fkt_alt_funktion = Funktionen(Sel_Note).Funktion
            frm_ts_fkt.txt_funktion.Text = ""
            frm_ts_fkt.txt_basston.Text = Funktionen(Sel_Note).Basston
            frm_ts_fkt.txt_zusätze.Text = Zusätze_Zusammenfügen(Funktionen(Sel_Note).Zusatz)
            frm_ts_fkt.Ergebnis = Nothing
            frm_ts_fkt.ShowDialog()

            ' Closing the dialog without a valid choice keeps the old function.
            If frm_ts_fkt.Ergebnis IsNot Nothing AndAlso frm_ts_fkt.Ergebnis.Length > 1 Then
                ' An empty function text keeps the old function. Basston and the additions are
                ' always taken, and the additions are split at commas, as Zusätze_Zusammenfügen
                ' joined them.
                If frm_ts_fkt.txt_funktion.Text <> "" Then Funktionen(Sel_Note).Funktion = frm_ts_fkt.txt_funktion.Text
                Funktionen(Sel_Note).Basston = frm_ts_fkt.txt_basston.Text
                Funktionen(Sel_Note).Zusatz = frm_ts_fkt.txt_zusätze.Text.Split(",")
            End If
        ElseIf Notenbereich_Ausgewählt = False Then
            Exit Sub
        ElseIf Edit_Stimme = 0 Then
            ' Hand tool: any voice in the row with that exact pitch matches. The loop runs on, so
            ' the highest-numbered matching voice ends up selected. The accidental is not
            ' compared, so f and f# at one position both match a click on f.
            Selektierung = Nothing
            For Stimme As Integer = 1 To 5
                If TaktNoten(Sel_Sys, Sel_Note, Stimme).Belegt = True And TaktNoten(Sel_Sys, Sel_Note, Stimme).Tonhöhe = Sel_Ton And TaktNoten(Sel_Sys, Sel_Note, Stimme).Oktave = Sel_Okt Then
                    Selektierung = New Rectangle(Sel_Sys, Sel_Note, Stimme, 0)
                End If
            Next
        Else
            Add_Note(Sel_Sys, Sel_Note, Sel_Ton, Sel_Okt, VZ, Edit_Stimme)
        End If

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Joins the additions, each trimmed, with commas: {" 6", "4 "} gives "6,4", and an empty array
    ''' gives "". btn_speichern_Click turns the commas into "/" for the file.
    ''' </summary>
    Private Function Zusätze_Zusammenfügen(ByVal Zusätze() As String) As String
        Dim CompleteString As String = ""
        If Zusätze.Length > 0 Then
            For a = 0 To Zusätze.Length - 1
                CompleteString &= Trim(Zusätze(a)) & ","
            Next
            CompleteString = Trim(Mid(CompleteString, 1, Len(CompleteString) - 1))
        End If
        Return CompleteString
    End Function

    ''' <summary>
    ''' Gives German names when Aktuelle_Sprache is 0, otherwise English. German names use a
    ''' lower-case letter, upper case for Oktave -2 and "is" for a sharp. A flat turns h into b,
    ''' adds "s" after e and a, and adds "es" otherwise; Oktave 0 gets one apostrophe and 1 gets
    ''' two. So (6, 0, 2) is "as'" and (7, -2, 2) is "B". English names are the letter, then # or b,
    ''' then Oktave + 4, so (1, 0, 0) is "C4".
    ''' </summary>
    Public Function Get_Ton_Name(ByVal Tonnummer As Integer, ByVal Oktave As Integer, ByVal Vorzeichen As Integer) As String
        Dim sTonName As String = ""
        If md_language.Aktuelle_Sprache = 0 Then
            If Tonnummer = 1 Then sTonName = "c"
            If Tonnummer = 2 Then sTonName = "d"
            If Tonnummer = 3 Then sTonName = "e"
            If Tonnummer = 4 Then sTonName = "f"
            If Tonnummer = 5 Then sTonName = "g"
            If Tonnummer = 6 Then sTonName = "a"
            If Tonnummer = 7 Then sTonName = "h"
            If Oktave = -2 Then sTonName = UCase(sTonName)
            If Vorzeichen = 1 Then sTonName = sTonName & "is"
            If Vorzeichen = 2 And Tonnummer = 7 Then
                sTonName = "b"
                If Oktave = -2 Then sTonName = UCase(sTonName)
            ElseIf Vorzeichen = 2 And (Tonnummer = 3 Or Tonnummer = 6) Then
                sTonName = sTonName & "s"
            ElseIf Vorzeichen = 2 And Tonnummer <> 7 Then
                sTonName = sTonName & "es"
            End If

            If Oktave <> -1 Then
                If Oktave = 0 Then sTonName = sTonName & "'"
                If Oktave = 1 Then sTonName = sTonName & "''"
            End If
        Else
            If Tonnummer = 1 Then sTonName = "C"
            If Tonnummer = 2 Then sTonName = "D"
            If Tonnummer = 3 Then sTonName = "E"
            If Tonnummer = 4 Then sTonName = "F"
            If Tonnummer = 5 Then sTonName = "G"
            If Tonnummer = 6 Then sTonName = "A"
            If Tonnummer = 7 Then sTonName = "B"
            If Vorzeichen = 1 Then sTonName = sTonName & "#"
            If Vorzeichen = 2 Then sTonName = sTonName & "b"
            sTonName = sTonName & CStr(Oktave + 4)
        End If
        Return sTonName
    End Function

    ''' <summary>
    ''' Reads a figured-bass exercise as type 21. Its lines are: time signature, key, mode, number
    ''' of positions and barline positions separated by commas. Then comes one line per bass note up
    ''' to the end of the file, "position,octave,step,accidental,duration", optionally followed by
    ''' "*" and comma-separated figures. Each note goes into row 3, voice 1, its duration into
    ''' voices 1 to 4 of Notendauer, and its figures into Zusatz, with empty function and bass
    ''' texts.
    ''' </summary>
    Public Sub Load_Generalbass_Datei(ByVal Dateiname As String)
        Dim Datenzeile As String

        Dim Stellen() As String
        Dim Stellen2() As String
        Dim Stellen3() As String

        Tonsatz_Aufgabentyp = 21

        Dim DateiInhalt As StreamReader = File.OpenText(Dateiname)

        Datenzeile = Trim(DateiInhalt.ReadLine)
        Takt = Datenzeile
       

        Datenzeile = Trim(DateiInhalt.ReadLine)
        Set_Tonart(CInt(Val(Datenzeile)))

        Datenzeile = Trim(DateiInhalt.ReadLine)
        Tongeschlecht = Val(Datenzeile)


        Datenzeile = Trim(DateiInhalt.ReadLine)
        Anzahl_Noten = CInt(Val(Datenzeile))

        ReDim Taktstrich(Anzahl_Noten)

        Datenzeile = DateiInhalt.ReadLine
        Stellen2 = Datenzeile.Split(",")
        If Stellen2.Length > 0 Then
            For a = 0 To Stellen2.Length - 1
                ' An empty barline line splits into one empty item, which Val turns into 0, so
                ' only the unused index 0 is set.
                Taktstrich(CInt(Val(Stellen2(a)))) = True
            Next
        End If

        ReDim Notendauer(4, Anzahl_Noten)

        ReDim Funktionen(Anzahl_Noten)
        ReDim ts_fehlerliste(Anzahl_Noten)

        Dim b As Integer

        Do
            Datenzeile = Trim(DateiInhalt.ReadLine)
            Stellen = Datenzeile.Split("*")
            Stellen2 = Stellen(0).Split(",")

            If Stellen.Length = 2 Then
                Stellen3 = Stellen(1).Split(",")
            Else
                ' Without "*", the figures are a single space, which OnPaint trims to nothing.
                ReDim Stellen3(0)
                Stellen3(0) = " "
            End If

            ' The first field is the position and indexes every array below, so it must lie in 1
            ' to Anzahl_Noten.
            TaktNoten(3, CInt(Val(Stellen2(0))), 1).Oktave = CInt(Val(Stellen2(1)))
            TaktNoten(3, CInt(Val(Stellen2(0))), 1).Tonhöhe = CInt(Val(Stellen2(2)))
            TaktNoten(3, CInt(Val(Stellen2(0))), 1).Vorzeichen = CInt(Val(Stellen2(3)))
            TaktNoten(3, CInt(Val(Stellen2(0))), 1).Dauer = CInt(Val(Stellen2(4)))
            b = 0


            For b = 1 To 4
                Notendauer(b, CInt(Val(Stellen2(0)))) = TaktNoten(3, CInt(Val(Stellen2(0))), 1).Dauer
            Next b

            TaktNoten(3, CInt(Val(Stellen2(0))), 1).Belegt = True
            TaktNoten(3, CInt(Val(Stellen2(0))), 1).Farbe = Brushes.Black

            ts_fehlerliste(CInt(Val(Stellen2(0)))).Fehler = False
            ts_fehlerliste(CInt(Val(Stellen2(0)))).Beschreibung = New Collection

            Funktionen(CInt(Val(Stellen2(0)))).Basston = ""
            Funktionen(CInt(Val(Stellen2(0)))).Funktion = ""

            Funktionen(CInt(Val(Stellen2(0)))).Zusatz = CType(Stellen3.Clone, String())

        Loop Until DateiInhalt.EndOfStream = True
        DateiInhalt.Close()

        ReDim ts_symbol_locations(Anzahl_Noten)

        ' Type 21 frees voices 1, 2 and 4 of row 1 for the answer, while Add_Note and Delete_Note
        ' keep row 3, the given bass, fixed.
        Tonsatz_Editiermöglichkeiten_Einstellen(Tonsatz_Aufgabentyp)

    End Sub


    ''' <summary>
    ''' Reads the format btn_speichern_Click writes. First come time signature, key, mode, number of
    ''' positions and the barline list, then a marker line that is skipped. Note lines
    ''' "octave,step,accidental,duration,position,voice" for row 1 follow up to
    ''' "&lt;ende_noten&gt;". Last comes exactly one line "bass,function,additions" per position,
    ''' with the additions separated by "/".
    ''' </summary>
    Public Sub Load_Tonsatz_Datei(ByVal Dateiname As String, ByVal NrAufgabentyp As Integer)
        Dim Datenzeile As String

        Dim Stellen() As String
        Dim Stellen2() As String
        Dim Stellen3() As String

        Tonsatz_Aufgabentyp = NrAufgabentyp

        ' Default voice rights (voices 1 and 2 free, 3 and 4 locked) before
        ' Tonsatz_Editiermöglichkeiten_Einstellen adjusts them for the type.
        Stimme_Editierbar(1) = True
        Stimme_Editierbar(4) = False
        Stimme_Editierbar(2) = True
        Stimme_Editierbar(3) = False

        btn_stimme_3.Enabled = False
        btn_stimme_4.Enabled = False

        Dim DateiInhalt As StreamReader = File.OpenText(Dateiname)

        Datenzeile = Trim(DateiInhalt.ReadLine)
        Takt = Datenzeile

        Datenzeile = Trim(DateiInhalt.ReadLine)
        Set_Tonart(CInt(Val(Datenzeile)))

        Datenzeile = Trim(DateiInhalt.ReadLine)
        Tongeschlecht = Val(Datenzeile)


        Datenzeile = Trim(DateiInhalt.ReadLine)
        Anzahl_Noten = CInt(Val(Datenzeile))

        ReDim Taktstrich(Anzahl_Noten)

        Datenzeile = DateiInhalt.ReadLine
        Stellen2 = Datenzeile.Split(",")
        If Stellen2.Length > 0 Then
            For a = 0 To Stellen2.Length - 1
                Taktstrich(CInt(Val(Stellen2(a)))) = True
            Next
        End If

        Datenzeile = DateiInhalt.ReadLine
        ReDim Notendauer(4, Anzahl_Noten)

        Do
            ' Lower-casing lets the end marker match in any case; the note lines are numbers, so
            ' it does not change them.
            Datenzeile = LCase(Trim(DateiInhalt.ReadLine))

            If Datenzeile = "<ende_noten>" Then Exit Do

            Stellen2 = Datenzeile.Split(",")

            TaktNoten(1, CInt(Val(Stellen2(4))), CInt(Val(Stellen2(5)))).Oktave = CInt(Val(Stellen2(0)))
            TaktNoten(1, CInt(Val(Stellen2(4))), CInt(Val(Stellen2(5)))).Tonhöhe = CInt(Val(Stellen2(1)))
            TaktNoten(1, CInt(Val(Stellen2(4))), CInt(Val(Stellen2(5)))).Vorzeichen = CInt(Val(Stellen2(2)))

            ' A duration such as "4/2/4/8" sets separate lengths: the first for voice 0 (row 3),
            ' the second and third for voices 1 and 2, and the fourth for voice 4 and for this
            ' note. Notendauer(3, …) keeps 0.
            If InStr(Stellen2(3), "/") > 0 Then
                Stellen3 = Stellen2(3).Split("/")
                TaktNoten(1, CInt(Val(Stellen2(4))), CInt(Val(Stellen2(5)))).Dauer = CInt(Val(Stellen3(3)))

                Notendauer(0, CInt(Val(Stellen2(4)))) = Stellen3(0)
                Notendauer(4, CInt(Val(Stellen2(4)))) = Stellen3(3)
                Notendauer(2, CInt(Val(Stellen2(4)))) = Stellen3(2)
                Notendauer(1, CInt(Val(Stellen2(4)))) = Stellen3(1)
            Else
                ' A plain duration applies to voices 0 to 4 at this position.
                For a = 0 To 4
                    Notendauer(a, CInt(Val(Stellen2(4)))) = CInt(Val(Stellen2(3)))
                Next
                TaktNoten(1, CInt(Val(Stellen2(4))), CInt(Val(Stellen2(5)))).Dauer = CInt(Val(Stellen2(3)))
            End If
            TaktNoten(1, CInt(Val(Stellen2(4))), CInt(Val(Stellen2(5)))).Belegt = True
            TaktNoten(1, CInt(Val(Stellen2(4))), CInt(Val(Stellen2(5)))).Farbe = Brushes.Black
            ' A duration of 0 marks an empty position. btn_speichern_Click writes a line for every
            ' position, and such lines come back unused.
            If TaktNoten(1, CInt(Val(Stellen2(4))), CInt(Val(Stellen2(5)))).Dauer = 0 Then
                TaktNoten(1, CInt(Val(Stellen2(4))), CInt(Val(Stellen2(5)))).Belegt = False
            End If

        Loop

        ReDim Funktionen(Anzahl_Noten)
        ReDim ts_fehlerliste(Anzahl_Noten)

        ts_fehlerliste(0).Beschreibung = New Collection

        For a = 1 To Anzahl_Noten

            ts_fehlerliste(a).Fehler = False
            ts_fehlerliste(a).Beschreibung = New Collection

            Datenzeile = Trim(DateiInhalt.ReadLine)
            Stellen = Datenzeile.Split(",")

            ' A bass of "-1" stands for none and becomes an empty string.
            If Stellen(0) = "-1" Then
                Stellen(0) = ""
            End If

            Funktionen(a).Basston = Stellen(0)
            Funktionen(a).Funktion = Stellen(1)
            Funktionen(a).Zusatz = Stellen(2).Split("/")
        Next

        DateiInhalt.Close()

        ReDim ts_symbol_locations(Anzahl_Noten)

        Tonsatz_Editiermöglichkeiten_Einstellen(Tonsatz_Aufgabentyp)

    End Sub

    ''' <summary>
    ''' Sets up an exercise from arrays the caller built. ts_sopran_noten becomes TaktNoten itself,
    ''' so the control and the caller share one array and each sees the other's changes. It must
    ''' cover rows 1 and 3, positions 1 to Anzahl_Noten and voices 1 to 5. Every voice gets
    ''' ts_standart_notendauer as its length.
    ''' </summary>
    Public Sub Load_Tonsatz_Manuell(ByVal ts_anzahl_noten As Integer, ByVal ts_taktart As String, ByVal ts_tonart As Integer, ByVal ts_tongeschlecht As Integer, ByVal ts_standart_notendauer As Integer, ByVal ts_sopran_noten(,,) As Noten_Info, ByVal ts_funktionen_gegeben() As Funktionseigenschaft, ByVal NrAufgabentyp As Integer)

        Tonsatz_Aufgabentyp = NrAufgabentyp


        Stimme_Editierbar(1) = False
        Stimme_Editierbar(4) = False
        Stimme_Editierbar(2) = True
        Stimme_Editierbar(3) = False
        btn_stimme_3.Enabled = False
        btn_stimme_4.Enabled = False

        Takt = ts_taktart
        Set_Tonart(ts_tonart)
        Tongeschlecht = ts_tongeschlecht
        Anzahl_Noten = ts_anzahl_noten

        ReDim Taktstrich(Anzahl_Noten)

        ' Types 7 and 8 put a barline after every second position; types 9 and 10 put one after
        ' each position.
        If Tonsatz_Aufgabentyp = 7 Or Tonsatz_Aufgabentyp = 8 Then

            For a As Integer = 2 To Anzahl_Noten Step 2
                Taktstrich(a) = True
            Next a

        ElseIf Tonsatz_Aufgabentyp = 9 Or Tonsatz_Aufgabentyp = 10 Then

            For a As Integer = 1 To Anzahl_Noten
                Taktstrich(a) = True
            Next a
        End If

        ReDim Notendauer(5, Anzahl_Noten)

        For a As Integer = 0 To 5
            For b As Integer = 1 To Anzahl_Noten
                Notendauer(a, b) = ts_standart_notendauer
            Next
        Next

        TaktNoten = ts_sopran_noten

        ReDim Funktionen(Anzahl_Noten)
        ReDim ts_fehlerliste(Anzahl_Noten)

        ts_fehlerliste(0).Beschreibung = New Collection

        For a As Integer = 1 To Anzahl_Noten

            ts_fehlerliste(a).Fehler = False
            ts_fehlerliste(a).Beschreibung = New Collection
        Next a

        ' The caller's function array replaces the one just allocated, together with its own
        ' length.
        Funktionen = ts_funktionen_gegeben

        ReDim ts_symbol_locations(Anzahl_Noten)

        ' Vorbereiten resets the clefs and Style, so Notenschlüssel_Festlegen and Erscheinung must
        ' be called after this method.
        Vorbereiten()

        Dim ab As Integer = CInt(Style.Abstand_Links + Style.Vorzeichenplatz)
        Dim ab2 As Integer = ab + 2 * CInt(Style.Taktgröße)

        For a As Integer = 1 To Anzahl_Noten
            ' Worked with 8 positions: 2 × 330 / 8 = 82.5, so position 2 is at 125 + 82.5 = 207.5,
            ' which CInt rounds to 208, the column start OnPaint also uses.
            ts_symbol_locations(a) = CInt(ab + (2 * CInt(Style.Taktgröße) / Anzahl_Noten) * (a - 1))
        Next

        Tonsatz_Editiermöglichkeiten_Einstellen(Tonsatz_Aufgabentyp)

    End Sub

    ''' <summary>
    ''' Starts editor mode (type -1) with one empty position; the time signature arrives as a
    ''' number. Funktion_Editier_Bereich is allocated, so OnPaint draws clickable function boxes.
    ''' Only voice 4 can be written, with the length from the length buttons.
    ''' btn_anzahl_noten_ok_Click and txt_taktstriche_ok_Click then change the number of positions
    ''' and the barlines, and btn_speichern_Click writes the result.
    ''' </summary>
    Public Sub Load_Tonsatz_Editor_Modus(ByVal ts_tonart As Integer, ByVal ts_tongeschlecht As Integer, ByVal ts_taktart As Integer)
        Tonsatz_Aufgabentyp = -1
        Takt = ts_taktart
        Tongeschlecht = ts_tongeschlecht
        Set_Tonart(ts_tonart)
        Anzahl_Noten = 1
        ReDim Taktstrich(Anzahl_Noten)

        str_editmodus.Visible = True
        str_editmodus.Enabled = True

        ReDim Funktionen(Anzahl_Noten)
        Dim Zusatzfeld(0) As String


        ' Zusatz gets one empty entry so that Zusätze_Zusammenfügen and saving have an array to
        ' work on.
        Funktionen(1).Zusatz = New String(0) {}
        Funktionen(1).Zusatz(0) = ""
        ReDim ts_fehlerliste(Anzahl_Noten)
        ts_fehlerliste(1).Fehler = False
        ts_fehlerliste(1).Beschreibung = New Collection
        ReDim Notendauer(4, Anzahl_Noten)
        ReDim Funktion_Editier_Bereich(Anzahl_Noten)
        Tonsatz_Editiermöglichkeiten_Einstellen(-1)

        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Variant for a single given voice. For every type except 6, 10, 11, 12 and 14, which start
    ''' with an empty sheet, ts_sopran_noten(a) becomes voice 4 of row 1 at position a. Types 15 and
    ''' 17 keep each given note's own duration and copy it to every voice's Notendauer; the other
    ''' types use ts_standart_notendauer. Barlines follow every second position for types 7 and 8
    ''' and every position for type 10.
    ''' </summary>
    Public Sub Load_Tonsatz_Manuell(ByVal ts_anzahl_noten As Integer, ByVal ts_taktart As String, ByVal ts_tonart As Integer, ByVal ts_tongeschlecht As Integer, ByVal ts_standart_notendauer As Integer, ByVal ts_sopran_noten() As Noten_Info, ByVal ts_funktionen_gegeben() As Funktionseigenschaft, ByVal NrAufgabentyp As Integer)

        Tonsatz_Aufgabentyp = NrAufgabentyp

        Stimme_Editierbar(1) = False
        Stimme_Editierbar(4) = False
        Stimme_Editierbar(2) = True
        Stimme_Editierbar(3) = False
        btn_stimme_3.Enabled = False
        btn_stimme_4.Enabled = False

        Takt = ts_taktart
        Set_Tonart(ts_tonart)
        Tongeschlecht = ts_tongeschlecht
        Anzahl_Noten = ts_anzahl_noten

        ReDim Taktstrich(Anzahl_Noten)

        If Tonsatz_Aufgabentyp = 7 Or Tonsatz_Aufgabentyp = 8 Then

            For a As Integer = 2 To Anzahl_Noten Step 2
                Taktstrich(a) = True
            Next a

        ElseIf Tonsatz_Aufgabentyp = 10 Then

            For a As Integer = 1 To Anzahl_Noten
                Taktstrich(a) = True
            Next a
        End If

        ReDim Notendauer(5, Anzahl_Noten)

        For a As Integer = 0 To 5
            For b As Integer = 1 To Anzahl_Noten
                Notendauer(a, b) = ts_standart_notendauer
            Next
        Next


        If Tonsatz_Aufgabentyp <> 6 And Tonsatz_Aufgabentyp <> 10 And Tonsatz_Aufgabentyp <> 11 And Tonsatz_Aufgabentyp <> 12 And Tonsatz_Aufgabentyp <> 14 Then
            For a As Integer = 1 To Anzahl_Noten
                TaktNoten(1, a, 4) = ts_sopran_noten(a)

                If Tonsatz_Aufgabentyp <> 15 And Tonsatz_Aufgabentyp <> 17 Then
                    TaktNoten(1, a, 4).Dauer = ts_standart_notendauer

                End If

                If Tonsatz_Aufgabentyp = 15 Or Tonsatz_Aufgabentyp = 17 Then
                    For b = 0 To 5
                        Notendauer(b, a) = TaktNoten(1, a, 4).Dauer
                    Next
                End If

                TaktNoten(1, a, 4).Belegt = True
                TaktNoten(1, a, 4).Farbe = Brushes.Black
            Next

        End If

        ' Type 8 then hides the even positions again, leaving them for the answer; Add_Note allows
        ' only those positions there.
        If Tonsatz_Aufgabentyp = 8 Then
            For a As Integer = 2 To Anzahl_Noten Step 2
                TaktNoten(1, a, 4).Belegt = False
            Next
        End If

        ReDim Funktionen(Anzahl_Noten)
        ReDim ts_fehlerliste(Anzahl_Noten)

        ts_fehlerliste(0).Beschreibung = New Collection

        For a As Integer = 1 To Anzahl_Noten

            ts_fehlerliste(a).Fehler = False
            ts_fehlerliste(a).Beschreibung = New Collection
        Next a

        Funktionen = ts_funktionen_gegeben

        ReDim ts_symbol_locations(Anzahl_Noten)

        Vorbereiten()

        Dim ab As Integer = CInt(Style.Abstand_Links + Style.Vorzeichenplatz)
        Dim ab2 As Integer = ab + 2 * CInt(Style.Taktgröße)

        For a As Integer = 1 To Anzahl_Noten
            ts_symbol_locations(a) = CInt(ab + (2 * CInt(Style.Taktgröße) / Anzahl_Noten) * (a - 1))
        Next

        Tonsatz_Editiermöglichkeiten_Einstellen(Tonsatz_Aufgabentyp)
    End Sub


    ''' <summary>
    ''' Adds barlines after the given positions without clearing existing ones and without
    ''' repainting; each string is converted with CInt.
    ''' </summary>
    Public Sub Taktstriche_Zuweisen(ByVal Taktstriche() As String)

        If Taktstriche.Length > 0 Then
            For a = 0 To Taktstriche.Length - 1
                Me.Taktstrich(CInt(Taktstriche(a))) = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Toggles the flat and always clears the sharp, so at most one accidental is picked; VZ
    ''' follows the flat button.
    ''' </summary>
    Private Sub btn_b_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_b.Click
        If btn_b.Checked = False Then btn_b.Checked = True Else btn_b.Checked = False
        btn_kreuz.Checked = False
        If btn_b.Checked = True Then VZ = 2 Else VZ = 0
    End Sub

    Private Sub btn_kreuz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_kreuz.Click
        btn_b.Checked = False
        If btn_kreuz.Checked = False Then btn_kreuz.Checked = True Else btn_kreuz.Checked = False
        If btn_kreuz.Checked = True Then VZ = 1 Else VZ = 0
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        Delete_Note()
    End Sub

    ''' <summary>
    ''' Clears the same way as the Ctrl+Delete branch of ctl_tonsatz_KeyUp, except that the last
    ''' branch here also resets each Fehler flag.
    ''' </summary>
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        If Editierbar_i = False Then Exit Sub
        If MsgBox(md_language.Übersetzen(515), vbQuestion + vbYesNo, md_language.Übersetzen(514)) = vbYes Then
            If Tonsatz_Aufgabentyp = 8 Then
                For a = 2 To Anzahl_Noten Step 2
                    TaktNoten(1, a, 4).Belegt = False
                Next
            ElseIf Tonsatz_Aufgabentyp = 15 Or Tonsatz_Aufgabentyp = 17 Then
                For a = 1 To Anzahl_Noten
                    TaktNoten(3, a, 1).Belegt = False
                Next
            ElseIf Tonsatz_Aufgabentyp = 21 Then
                For a = 1 To Anzahl_Noten
                    ts_fehlerliste(a).Fehler = False
                    ts_fehlerliste(a).Beschreibung = New Collection
                    ts_fehlerliste(a).Beschreibung.Clear()
                    For b = 1 To 1
                        For c = 1 To 5
                            TaktNoten(b, a, c).Belegt = False
                        Next c
                    Next b
                Next a
            Else

                For a = 1 To Anzahl_Noten
                    ts_fehlerliste(a).Fehler = False
                    ts_fehlerliste(a).Beschreibung = New Collection
                    ts_fehlerliste(a).Beschreibung.Clear()
                    For b = 1 To 4 Step 2
                        For c = 1 To 5
                            If Stimme_Editierbar(c) = True Or b >= 3 Then
                                TaktNoten(b, a, c).Belegt = False
                            End If
                        Next c
                    Next b
                Next a
            End If
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Each voice button and btn_hand sets Edit_Stimme and checks only itself, so the six buttons
    ''' act as one choice.
    ''' </summary>
    Private Sub btn_stimme_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_stimme_1.Click
        Edit_Stimme = 1
        btn_stimme_1.Checked = True
        btn_stimme_2.Checked = False
        btn_stimme_3.Checked = False
        btn_stimme_4.Checked = False
        btn_stimme_5.Checked = False
        btn_hand.Checked = False
    End Sub

    Private Sub btn_stimme_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_stimme_2.Click
        Edit_Stimme = 2
        btn_stimme_1.Checked = False
        btn_stimme_2.Checked = True
        btn_stimme_3.Checked = False
        btn_stimme_4.Checked = False
        btn_stimme_5.Checked = False
        btn_hand.Checked = False
    End Sub

    Private Sub btn_stimme_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_stimme_3.Click
        Edit_Stimme = 3
        btn_stimme_1.Checked = False
        btn_stimme_2.Checked = False
        btn_stimme_3.Checked = True
        btn_stimme_4.Checked = False
        btn_stimme_5.Checked = False
        btn_hand.Checked = False
    End Sub

    Private Sub btn_stimme_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_stimme_4.Click
        Edit_Stimme = 4
        btn_stimme_1.Checked = False
        btn_stimme_2.Checked = False
        btn_stimme_3.Checked = False
        btn_stimme_4.Checked = True
        btn_stimme_5.Checked = False
        btn_hand.Checked = False
    End Sub

    Private Sub btn_hand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_hand.Click
        Edit_Stimme = 0
        btn_stimme_1.Checked = False
        btn_stimme_2.Checked = False
        btn_stimme_3.Checked = False
        btn_stimme_4.Checked = False
        btn_stimme_5.Checked = False
        btn_hand.Checked = True
    End Sub

    ''' <summary>
    ''' Plays the sheet through MIDI. Foo holds row 3's voice 1, and track0 to track3 hold row 1's
    ''' voices 1 to 4, all as acoustic grand piano; voice 5 and the other voices of row 3 are not
    ''' played. Each used note adds a NoteOn with delta 0 and a NoteOff whose delta is the note's
    ''' length. Every track therefore plays its notes back to back, and an empty position adds no
    ''' time to its track.
    ''' </summary>
    Public Sub Tonsatz_Abspielen()

        Dim midi As MidiSequence
        Dim Foo As MidiTrack

        midi = New MidiSequence(1, 80)


        Foo = midi.AddTrack()
        Dim track0 = midi.AddTrack()
        Dim track1 = midi.AddTrack()
        Dim track2 = midi.AddTrack()
        Dim track3 = midi.AddTrack()
        Foo.Events.Add(New ProgramChange(0, 0, GeneralMidiInstruments.AcousticGrandPiano))
        track0.Events.Add(New ProgramChange(0, 0, GeneralMidiInstruments.AcousticGrandPiano))
        track1.Events.Add(New ProgramChange(0, 0, GeneralMidiInstruments.AcousticGrandPiano))
        track2.Events.Add(New ProgramChange(0, 0, GeneralMidiInstruments.AcousticGrandPiano))
        track3.Events.Add(New ProgramChange(0, 0, GeneralMidiInstruments.AcousticGrandPiano))


        ' Ticks per duration code: 25 per unit of Get_Schläge_Note (code 1 = 16 × 25 = 400, code 9
        ' = 3 × 25 = 75), plus 66, 33 and 17 for codes 6, 10 and 18. Other codes up to 18 give 0,
        ' and higher codes are outside the array.
        Dim ts_Dauer As Integer() = New Integer(18) {}

        ts_Dauer(1) = 400
        ts_Dauer(2) = 200
        ts_Dauer(3) = 300
        ts_Dauer(4) = 100
        ts_Dauer(5) = 150
        ts_Dauer(6) = 66
        ts_Dauer(8) = 50
        ts_Dauer(9) = 75
        ts_Dauer(16) = 25
        ts_Dauer(10) = 33
        ts_Dauer(18) = 17

        Dim Lautstärke As Byte = 120

        ' Musiklinien übertragen
        For a As Integer = 1 To Anzahl_Noten
            ' Row 3's voice 1 goes to Foo and row 1's voices 1 to 4 to track0 to track3; the
            ' NoteOffs below carry the lengths.
            If TaktNoten(3, a, 1).Belegt = True Then Foo.Events.Add(New NoteOn(0, 0, md_h1.Get_MIDI_Tonhöhe(TaktNoten(3, a, 1).Oktave, TaktNoten(3, a, 1).Tonhöhe, TaktNoten(3, a, 1).Vorzeichen), Lautstärke))
            If TaktNoten(1, a, 1).Belegt = True Then track0.Events.Add(New NoteOn(0, 0, md_h1.Get_MIDI_Tonhöhe(TaktNoten(1, a, 1).Oktave, TaktNoten(1, a, 1).Tonhöhe, TaktNoten(1, a, 1).Vorzeichen), Lautstärke))
            If TaktNoten(1, a, 2).Belegt = True Then track1.Events.Add(New NoteOn(0, 0, md_h1.Get_MIDI_Tonhöhe(TaktNoten(1, a, 2).Oktave, TaktNoten(1, a, 2).Tonhöhe, TaktNoten(1, a, 2).Vorzeichen), Lautstärke))
            If TaktNoten(1, a, 3).Belegt = True Then track2.Events.Add(New NoteOn(0, 0, md_h1.Get_MIDI_Tonhöhe(TaktNoten(1, a, 3).Oktave, TaktNoten(1, a, 3).Tonhöhe, TaktNoten(1, a, 3).Vorzeichen), Lautstärke))
            If TaktNoten(1, a, 4).Belegt = True Then track3.Events.Add(New NoteOn(0, 0, md_h1.Get_MIDI_Tonhöhe(TaktNoten(1, a, 4).Oktave, TaktNoten(1, a, 4).Tonhöhe, TaktNoten(1, a, 4).Vorzeichen), Lautstärke))

            If TaktNoten(3, a, 1).Belegt = True Then Foo.Events.Add(New NoteOff(ts_Dauer(TaktNoten(3, a, 1).Dauer), 0, md_h1.Get_MIDI_Tonhöhe(TaktNoten(3, a, 1).Oktave, TaktNoten(3, a, 1).Tonhöhe, TaktNoten(3, a, 1).Vorzeichen), Lautstärke))

            If TaktNoten(1, a, 1).Belegt = True Then track0.Events.Add(New NoteOff(ts_Dauer(TaktNoten(1, a, 1).Dauer), 0, md_h1.Get_MIDI_Tonhöhe(TaktNoten(1, a, 1).Oktave, TaktNoten(1, a, 1).Tonhöhe, TaktNoten(1, a, 1).Vorzeichen), Lautstärke))

            If TaktNoten(1, a, 2).Belegt = True Then track1.Events.Add(New NoteOff(ts_Dauer(TaktNoten(1, a, 2).Dauer), 0, md_h1.Get_MIDI_Tonhöhe(TaktNoten(1, a, 2).Oktave, TaktNoten(1, a, 2).Tonhöhe, TaktNoten(1, a, 2).Vorzeichen), Lautstärke))

            If TaktNoten(1, a, 3).Belegt = True Then track2.Events.Add(New NoteOff(ts_Dauer(TaktNoten(1, a, 3).Dauer), 0, md_h1.Get_MIDI_Tonhöhe(TaktNoten(1, a, 3).Oktave, TaktNoten(1, a, 3).Tonhöhe, TaktNoten(1, a, 3).Vorzeichen), Lautstärke))

            If TaktNoten(1, a, 4).Belegt = True Then track3.Events.Add(New NoteOff(ts_Dauer(TaktNoten(1, a, 4).Dauer), 0, md_h1.Get_MIDI_Tonhöhe(TaktNoten(1, a, 4).Oktave, TaktNoten(1, a, 4).Tonhöhe, TaktNoten(1, a, 4).Vorzeichen), Lautstärke))
        Next
        ' Each track ends with a NoteOn of velocity 0 for note number 60, released after
        ' ts_Dauer(4) = 100 ticks, then an EndOfTrack 5000 ticks later.
        Dim Instrument As Byte = 60
        track0.Events.Add(New NoteOn(0, 0, Instrument, 0))
        track1.Events.Add(New NoteOn(0, 0, Instrument, 0))
        track2.Events.Add(New NoteOn(0, 0, Instrument, 0))
        track3.Events.Add(New NoteOn(0, 0, Instrument, 0))
        Foo.Events.Add(New NoteOn(0, 0, Instrument, 0))
        track0.Events.Add(New NoteOff(ts_Dauer(4), 0, Instrument, 0))
        track1.Events.Add(New NoteOff(ts_Dauer(4), 0, Instrument, 0))
        track2.Events.Add(New NoteOff(ts_Dauer(4), 0, Instrument, 0))
        track3.Events.Add(New NoteOff(ts_Dauer(4), 0, Instrument, 0))
        Foo.Events.Add(New NoteOff(ts_Dauer(4), 0, Instrument, 0))
        track0.Events.Add(New EndOfTrack(5000))
        track1.Events.Add(New EndOfTrack(5000))
        track2.Events.Add(New EndOfTrack(5000))
        track3.Events.Add(New EndOfTrack(5000))
        Foo.Events.Add(New EndOfTrack(5000))
        MidiPlayer.Play(midi)


    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        Tonsatz_Abspielen()

    End Sub

    ''' <summary>
    ''' Prints through PrintDocument2 with margins of 50 hundredths of an inch on every side and a
    ''' document name chosen by exercise type. PrintDocument2_PrintPage draws the page once the
    ''' dialog is confirmed.
    ''' </summary>
    Public Sub ts_print_funktionen_ablesen()

        PrintDialog1.Document = PrintDocument2

        PrintDocument2.DefaultPageSettings.Margins.Top = 50
        PrintDocument2.DefaultPageSettings.Margins.Right = 50
        PrintDocument2.DefaultPageSettings.Margins.Bottom = 50
        PrintDocument2.DefaultPageSettings.Margins.Left = 50

        If Tonsatz_Aufgabentyp = 5 Then PrintDocument2.DocumentName = "SyleLin - " & md_language.Übersetzen(137)
        If Tonsatz_Aufgabentyp = 6 Then PrintDocument2.DocumentName = "SyleLin - " & md_language.Übersetzen(132)
        If Tonsatz_Aufgabentyp = 7 Then PrintDocument2.DocumentName = "SyleLin - " & md_language.Übersetzen(128)
        If Tonsatz_Aufgabentyp = 8 Then PrintDocument2.DocumentName = "SyleLin - " & md_language.Übersetzen(120)
        If Tonsatz_Aufgabentyp = 9 Then PrintDocument2.DocumentName = "SyleLin - " & md_language.Übersetzen(213)
        If Tonsatz_Aufgabentyp = 10 Then PrintDocument2.DocumentName = "SyleLin - " & md_language.Übersetzen(218)
        If Tonsatz_Aufgabentyp = 11 Then PrintDocument2.DocumentName = "SyleLin - " & md_language.Übersetzen(87)
        If Tonsatz_Aufgabentyp = 12 Then PrintDocument2.DocumentName = "SyleLin - " & md_language.Übersetzen(429)
        If Tonsatz_Aufgabentyp = 13 Then PrintDocument2.DocumentName = "SyleLin - " & md_language.Übersetzen(77)
        If Tonsatz_Aufgabentyp = 14 Then PrintDocument2.DocumentName = "SyleLin - " & md_language.Übersetzen(70)
        If Tonsatz_Aufgabentyp = 15 Then PrintDocument2.DocumentName = "SyleLin - " & "Transponierende Instrumente"
        If Tonsatz_Aufgabentyp = 17 Then PrintDocument2.DocumentName = "SyleLin - " & md_language.Übersetzen(10)

        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then PrintDocument2.Print()

    End Sub

    ''' <summary>
    ''' The preview is switched off and the control repainted before printing, because the pages
    ''' copy _backBuffer as it was last drawn. Type 2 prints through PrintDocument1, and types 5 to
    ''' 15 and 17 through ts_print_funktionen_ablesen; any other type prints nothing.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        If md_main.Drucker_Installiert() = False Then
            MsgBox(md_language.Übersetzen(525), vbInformation)
            Exit Sub
        End If
        Notenbereich_Ausgewählt = False

        Snipp_In = Nothing
        Me.Refresh()

        If Tonsatz_Aufgabentyp = 2 Then


            PrintDialog1.Document = PrintDocument1


            PrintDocument1.DefaultPageSettings.Margins.Top = 50
            PrintDocument1.DefaultPageSettings.Margins.Right = 50
            PrintDocument1.DefaultPageSettings.Margins.Bottom = 50
            PrintDocument1.DefaultPageSettings.Margins.Left = 50

            PrintDocument1.DocumentName = "SyleLin - " & md_language.Übersetzen(428)

            If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                PrintDocument1.Print()
            End If

        ElseIf Tonsatz_Aufgabentyp = 5 Or Tonsatz_Aufgabentyp = 6 Or Tonsatz_Aufgabentyp = 7 Or Tonsatz_Aufgabentyp = 8 Or Tonsatz_Aufgabentyp = 9 Or Tonsatz_Aufgabentyp = 10 Or Tonsatz_Aufgabentyp = 11 Or Tonsatz_Aufgabentyp = 12 Or Tonsatz_Aufgabentyp = 13 Or Tonsatz_Aufgabentyp = 14 Or Tonsatz_Aufgabentyp = 15 Or Tonsatz_Aufgabentyp = 17 Then
            ts_print_funktionen_ablesen()
        End If


    End Sub

    ''' <summary>
    ''' Translated key name: text number 285 + Tonart_i when Tongeschlecht is 0, otherwise 300 +
    ''' Tonart_i. For example, Tonart_i -3 gives 282 or 297. A key outside -7 to 7 gives "".
    ''' </summary>
    Public Function Get_Tonart() As String
        Dim s_Tonart As String = ""

        If Tongeschlecht = 0 Then
            If Tonart_i = -7 Then s_Tonart = md_language.Übersetzen(278)
            If Tonart_i = -6 Then s_Tonart = md_language.Übersetzen(279)
            If Tonart_i = -5 Then s_Tonart = md_language.Übersetzen(280)
            If Tonart_i = -4 Then s_Tonart = md_language.Übersetzen(281)
            If Tonart_i = -3 Then s_Tonart = md_language.Übersetzen(282)
            If Tonart_i = -2 Then s_Tonart = md_language.Übersetzen(283)
            If Tonart_i = -1 Then s_Tonart = md_language.Übersetzen(284)
            If Tonart_i = 0 Then s_Tonart = md_language.Übersetzen(285)
            If Tonart_i = 1 Then s_Tonart = md_language.Übersetzen(286)
            If Tonart_i = 2 Then s_Tonart = md_language.Übersetzen(287)
            If Tonart_i = 3 Then s_Tonart = md_language.Übersetzen(288)
            If Tonart_i = 4 Then s_Tonart = md_language.Übersetzen(289)
            If Tonart_i = 5 Then s_Tonart = md_language.Übersetzen(290)
            If Tonart_i = 6 Then s_Tonart = md_language.Übersetzen(291)
            If Tonart_i = 7 Then s_Tonart = md_language.Übersetzen(292)
        Else
            If Tonart_i = -7 Then s_Tonart = md_language.Übersetzen(293)
            If Tonart_i = -6 Then s_Tonart = md_language.Übersetzen(294)
            If Tonart_i = -5 Then s_Tonart = md_language.Übersetzen(295)
            If Tonart_i = -4 Then s_Tonart = md_language.Übersetzen(296)
            If Tonart_i = -3 Then s_Tonart = md_language.Übersetzen(297)
            If Tonart_i = -2 Then s_Tonart = md_language.Übersetzen(298)
            If Tonart_i = -1 Then s_Tonart = md_language.Übersetzen(299)
            If Tonart_i = 0 Then s_Tonart = md_language.Übersetzen(300)
            If Tonart_i = 1 Then s_Tonart = md_language.Übersetzen(301)
            If Tonart_i = 2 Then s_Tonart = md_language.Übersetzen(302)
            If Tonart_i = 3 Then s_Tonart = md_language.Übersetzen(303)
            If Tonart_i = 4 Then s_Tonart = md_language.Übersetzen(304)
            If Tonart_i = 5 Then s_Tonart = md_language.Übersetzen(305)
            If Tonart_i = 6 Then s_Tonart = md_language.Übersetzen(306)
            If Tonart_i = 7 Then s_Tonart = md_language.Übersetzen(307)
        End If
        Return s_Tonart
    End Function

   
    ''' <summary>
    ''' One page: title and key at the top margin, and the sheet 100 units lower, scaled to the
    ''' margin width with its proportions kept. Two vertical lines of side text run near the left
    ''' edge.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage_1(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
     
        Dim SeiteHandle As Graphics = e.Graphics
        Dim SeitenTextFont As New Font("Arial", 6)
        Dim SeitenTextBrush As Brush = Brushes.Black
        Dim sf As New StringFormat()


        Dim Fn_Titel As New Font("Arial", 16, FontStyle.Bold)
        Dim Fn_Tonart As New Font("Arial", 12, FontStyle.Italic)

        SeiteHandle.DrawString(md_language.Übersetzen(428), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))
        SeiteHandle.DrawString(md_language.Übersetzen(439) & " " & Get_Tonart(), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))


        Dim sf2 As Single
        ' Scale factor: a 750-unit margin width and an 800-pixel buffer give 0.9375, so a
        ' 300-pixel-high buffer prints 281.25 units high.
        sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)

        SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)


        sf.FormatFlags = StringFormatFlags.DirectionVertical


        SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(428), SeitenTextFont, SeitenTextBrush, e.PageSettings.PrintableArea.Left + 10, CSng(e.MarginBounds.Height - 300), sf)
        SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, e.PageSettings.PrintableArea.Left, CSng(e.MarginBounds.Height - 300), sf)

        SeitenTextFont.Dispose()
        sf.Dispose()
        Fn_Titel.Dispose()
        Fn_Tonart.Dispose()
    End Sub

    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Lets md_tonsatz.Tonsatz_Lösen_Neu fill TaktNoten, then sets the lengths: row 3's voice 1
    ''' from Notendauer(0, …) and row 1's voices 1 and 2 from Notendauer(1 or 2, …). A length of 0
    ''' leaves the slot unused. Voices 3 and 4 and row 3's voice 2 are not touched.
    ''' </summary>
    Public Sub ts_lösen()

        md_tonsatz.Tonsatz_Lösen_Neu(Funktionen, Me.TaktNoten, Tonart_i, Tongeschlecht, Anzahl_Noten)

        For Stimme As Integer = 1 To 4 Step 2
            For Stelle As Integer = 1 To Anzahl_Noten
                For Nr As Integer = 1 To 2
                    If Stimme = 3 And Nr = 1 Then
                        Me.TaktNoten(Stimme, Stelle, Nr).Dauer = Notendauer(0, Stelle)
                        If Me.TaktNoten(Stimme, Stelle, Nr).Dauer = 0 Then Me.TaktNoten(Stimme, Stelle, Nr).Belegt = False

                    ElseIf Stimme = 1 Then
                        Me.TaktNoten(Stimme, Stelle, Nr).Dauer = Notendauer(Nr, Stelle)
                        If Me.TaktNoten(Stimme, Stelle, Nr).Dauer = 0 Then Me.TaktNoten(Stimme, Stelle, Nr).Belegt = False
                    End If
                Next
            Next
        Next
        Me.Refresh()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        ts_lösen()
    End Sub

    ''' <summary>
    ''' Runs the checker that belongs to the exercise type. Types 6, 8, 10, 11, 12 and 14 receive
    ''' TaktNoten, and type 2 also receives Funktionen and the key. Types without a checker here,
    ''' such as -1 and 21, do nothing.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        If Tonsatz_Aufgabentyp = 2 Then
            md_tonsatz.Tonsatz_Überprüfen(Funktionen, Me.TaktNoten, Tonart_i, Tongeschlecht, Anzahl_Noten)
        End If
        If Tonsatz_Aufgabentyp = 5 Then
            md_funktionen_ablesen.fkt_Ablesen_Überprüfen()
        End If
        If Tonsatz_Aufgabentyp = 6 Then
            md_funktionen_aufschreiben.fkt_aufschreiben_überprüfen(Me.TaktNoten)
        End If
        If Tonsatz_Aufgabentyp = 7 Then
            md_int_ablesen.Int_Ablesen_Überprüfen()
        End If
        If Tonsatz_Aufgabentyp = 8 Then
            md_int_aufschreiben.Int_Aufschreiben_Überprüfen(Me.TaktNoten)
        End If
        If Tonsatz_Aufgabentyp = 9 Then
            md_akk_ablesen.Akk_Ablesen_Überprüfen()
        End If
        If Tonsatz_Aufgabentyp = 10 Then
            md_akk_aufschreiben.Akk_Aufschreiben_Überprüfen(Me.TaktNoten)
        End If
        If Tonsatz_Aufgabentyp = 11 Then
            md_kadenzen.Kadenzen_Überprüfen(Me.TaktNoten)
        End If

        If Tonsatz_Aufgabentyp = 12 Then
            md_skalen.Skalen_Überprüfen(Me.TaktNoten)
        End If

        If Tonsatz_Aufgabentyp = 13 Then
            md_noten_ablesen.Noten_Ablesen_Überprüfen()
        End If
        If Tonsatz_Aufgabentyp = 14 Then
            md_noten_aufschreiben.Noten_aufschreiben_überprüfen(Me.TaktNoten)
        End If
        If Tonsatz_Aufgabentyp = 15 Then
            md_transponierende_instrumente.Transponierende_Instrumente_Überprüfen()
        End If
        If Tonsatz_Aufgabentyp = 17 Then
            md_transponieren.Transponieren_Überprüfen()
        End If

    End Sub


    ''' <summary>
    ''' Page layout per exercise type. Each branch writes a title and usually a subtitle, then draws
    ''' _backBuffer scaled to the margin width 100 units below the top margin. It paints a white
    ''' band over part of the lower sheet, and most branches then add an answer line or one label
    ''' per position, placed at ts_symbol_locations scaled by sf2.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        Dim SeiteHandle As Graphics = e.Graphics
        Dim SeitenTextFont As New Font("Arial", 6)
        Dim SeitenTextBrush As Brush = Brushes.Black
        Dim sf As New StringFormat()
        Dim h As Integer
        sf.FormatFlags = StringFormatFlags.DirectionVertical
        Dim sf_Zentriert As New StringFormat()

        Dim sf2 As Single

        Dim Fn_Titel As New Font("Arial", 16, FontStyle.Bold)
        Dim Fn_Tonart As New Font("Arial", 12, FontStyle.Italic)

        If Tonsatz_Aufgabentyp = 5 Then
            SeiteHandle.DrawString(md_language.Übersetzen(137), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))
            SeiteHandle.DrawString(md_language.Übersetzen(439) & " " & Get_Tonart(), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))

            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)
            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)

            ' The white band starts 270 units below the sheet's top, so the drawn control below
            ' that height does not appear on paper.
            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + 270, _backBuffer.Width, _backBuffer.Height - 370)
            SeiteHandle.DrawString(md_language.Übersetzen(526), New Font("Arial", 10), Brushes.Black, ts_symbol_locations(1) - 50, e.MarginBounds.Top + 370 + 100)
            SeiteHandle.DrawLine(Pens.Black, ts_symbol_locations(1) + 50, e.MarginBounds.Top + 370 + 100 + 20, ts_symbol_locations(Anzahl_Noten) + 30, e.MarginBounds.Top + 370 + 100 + 20)

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(137), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        ElseIf Tonsatz_Aufgabentyp = 15 Then
            SeiteHandle.DrawString("Transponierende Instrumente", Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))
            SeiteHandle.DrawString("Ausgangsinstrument: " & frm_main.var_Transponierende_Instrumente.Ausgangsinstrument, Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))
            SeiteHandle.DrawString("Zielinstrument: " & frm_main.var_Transponierende_Instrumente.Zielinstrument, Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 50))

            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)
            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)

            ' For types 15, 17 and 6 the band starts 317 buffer pixels down, scaled by sf2,
            ' instead of at a fixed 270 units.
            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + (317 * sf2), _backBuffer.Width, _backBuffer.Height - 370)

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & "Transponierende Instrumente", SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        ElseIf Tonsatz_Aufgabentyp = 17 Then
            SeiteHandle.DrawString(md_language.Übersetzen(10), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))
            SeiteHandle.DrawString(md_transponieren.Transponieren_Get_Tonart1(), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))
            SeiteHandle.DrawString(md_transponieren.Transponieren_Get_Tonart2(), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 50))

            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)
            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)

            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + (317 * sf2), _backBuffer.Width, _backBuffer.Height - 370)

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(10), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        ElseIf Tonsatz_Aufgabentyp = 6 Then

            SeiteHandle.DrawString(md_language.Übersetzen(132), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))
            SeiteHandle.DrawString(md_language.Übersetzen(439) & " " & Get_Tonart(), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))


            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)
            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)

            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + (317 * sf2), _backBuffer.Width, _backBuffer.Height - 370)

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(132), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        ElseIf Tonsatz_Aufgabentyp = 7 Then
            SeiteHandle.DrawString(md_language.Übersetzen(128), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))
            If frm_main.var_Int_Ablesen.Art = 0 Then SeiteHandle.DrawString(md_language.Übersetzen(107), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))
            If frm_main.var_Int_Ablesen.Art = 1 Then SeiteHandle.DrawString(md_language.Übersetzen(108), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))
            If frm_main.var_Int_Ablesen.Art = 2 Then SeiteHandle.DrawString(md_language.Übersetzen(121), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))


            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)

            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)


            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + 270, _backBuffer.Width, _backBuffer.Height - 370)
            SeiteHandle.DrawString(md_language.Übersetzen(526), New Font("Arial", 10), Brushes.Black, ts_symbol_locations(1) - 50, e.MarginBounds.Top + 170 + 100)
            SeiteHandle.DrawLine(Pens.Black, ts_symbol_locations(1) + 50, e.MarginBounds.Top + 170 + 100 + 20, ts_symbol_locations(Anzahl_Noten) + 30, e.MarginBounds.Top + 170 + 100 + 20)

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(128), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        ElseIf Tonsatz_Aufgabentyp = 8 Then

            SeiteHandle.DrawString(md_language.Übersetzen(120), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))

            If frm_main.var_Int_Aufschreiben.Art = 0 Then SeiteHandle.DrawString(md_language.Übersetzen(107), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))
            If frm_main.var_Int_Aufschreiben.Art = 1 Then SeiteHandle.DrawString(md_language.Übersetzen(108), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))
            If frm_main.var_Int_Aufschreiben.Art = 2 Then SeiteHandle.DrawString(md_language.Übersetzen(121), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))

            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)
            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)

            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + 270, _backBuffer.Width, _backBuffer.Height - 370)
            SeiteHandle.DrawString(md_language.Übersetzen(417) & ":", New Font("Arial", 8), Brushes.Black, ts_symbol_locations(1) - 50, e.MarginBounds.Top + 170 + 100)
            sf_Zentriert.Alignment = StringAlignment.Center
            sf_Zentriert.LineAlignment = StringAlignment.Near

            For h = 1 To frm_main.var_Int_Aufschreiben.Anzahl

                Dim sf3 As Rectangle
                sf3.Y = e.MarginBounds.Top + 270
                ' Interval exercises pair positions: label h spans positions 2h − 1 and 2h, two
                ' columns wide. Worked with 8 positions, sf2 0.9375 and a margin of 50: label 2
                ' starts at 50 + 290 × 0.9375 ≈ 322 and is 83 × 2 × 0.9375 ≈ 156 wide.
                sf3.X = e.MarginBounds.Left + ts_symbol_locations(h * 2 - 1) * sf2
                sf3.Width = CInt((ts_symbol_locations(2) - ts_symbol_locations(1)) * 2 * sf2)
                sf3.Height = 50
                SeiteHandle.DrawString(md_int_aufschreiben.Int_Aufschreiben_Get_Intervall_Name(h), New Font("Arial", 6), Brushes.Black, sf3, sf_Zentriert)

            Next

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(120), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        ElseIf Tonsatz_Aufgabentyp = 9 Then
            SeiteHandle.DrawString(md_language.Übersetzen(213), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))

            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)
            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)

            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + 270, _backBuffer.Width, _backBuffer.Height - 370)
            SeiteHandle.DrawString(md_language.Übersetzen(526), New Font("Arial", 10), Brushes.Black, ts_symbol_locations(1) - 50, e.MarginBounds.Top + 170 + 100)
            SeiteHandle.DrawLine(Pens.Black, ts_symbol_locations(1) + 50, e.MarginBounds.Top + 170 + 100 + 20, ts_symbol_locations(Anzahl_Noten) + 30, e.MarginBounds.Top + 170 + 100 + 20)

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(213), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        ElseIf Tonsatz_Aufgabentyp = 13 Then
            SeiteHandle.DrawString(md_language.Übersetzen(77), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))

            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)
            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)

            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + 270, _backBuffer.Width, _backBuffer.Height - 370)
            SeiteHandle.DrawString(md_language.Übersetzen(526), New Font("Arial", 10), Brushes.Black, ts_symbol_locations(1) - 50, e.MarginBounds.Top + 170 + 100)
            SeiteHandle.DrawLine(Pens.Black, ts_symbol_locations(1) + 50, e.MarginBounds.Top + 170 + 100 + 20, ts_symbol_locations(Anzahl_Noten) + 30, e.MarginBounds.Top + 170 + 100 + 20)

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(77), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        ElseIf Tonsatz_Aufgabentyp = 10 Then
            SeiteHandle.DrawString(md_language.Übersetzen(218), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))

            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)
            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)

            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + 270, _backBuffer.Width, _backBuffer.Height - 370)
            SeiteHandle.DrawString(md_language.Übersetzen(236), New Font("Arial", 8), Brushes.Black, ts_symbol_locations(1) - 50, e.MarginBounds.Top + 170 + 100)
            sf_Zentriert.Alignment = StringAlignment.Center
            sf_Zentriert.LineAlignment = StringAlignment.Near

            For h = 1 To Anzahl_Noten

                Dim sf3 As Rectangle
                sf3.Y = e.MarginBounds.Top + 270
                ' One label per position, one column wide and centred over it.
                sf3.X = e.MarginBounds.Left + ts_symbol_locations(h) * sf2
                sf3.Width = CInt((ts_symbol_locations(2) - ts_symbol_locations(1)) * sf2)
                sf3.Height = 50
                SeiteHandle.DrawString(md_akk_aufschreiben.Akk_Aufschreiben_Get_Akkord_Name(h), New Font("Arial", 6), Brushes.Black, sf3, sf_Zentriert)

            Next

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(218), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        ElseIf Tonsatz_Aufgabentyp = 14 Then
            SeiteHandle.DrawString(md_language.Übersetzen(70), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))

            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)
            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)

            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + 270, _backBuffer.Width, _backBuffer.Height - 370)
            SeiteHandle.DrawString(md_language.Übersetzen(527), New Font("Arial", 8), Brushes.Black, ts_symbol_locations(1) - 50, e.MarginBounds.Top + 170 + 100)
            sf_Zentriert.Alignment = StringAlignment.Center
            sf_Zentriert.LineAlignment = StringAlignment.Near

            For h = 1 To Anzahl_Noten

                Dim sf3 As Rectangle
                sf3.Y = e.MarginBounds.Top + 270
                sf3.X = e.MarginBounds.Left + ts_symbol_locations(h) * sf2
                sf3.Width = CInt((ts_symbol_locations(2) - ts_symbol_locations(1)) * sf2)
                sf3.Height = 50
                SeiteHandle.DrawString(md_noten_aufschreiben.Noten_aufschreiben_Get_TonName(h), New Font("Arial", 6), Brushes.Black, sf3, sf_Zentriert)

            Next

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(70), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        ElseIf Tonsatz_Aufgabentyp = 11 Then
            SeiteHandle.DrawString(md_language.Übersetzen(87), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))

            ' Cadence exercises show the range setting (Umfang 0 or 1) together with the key.
            If frm_main.var_Kadenz.Umfang = 0 Then SeiteHandle.DrawString(md_language.Übersetzen(528) & Get_Tonart(), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))
            If frm_main.var_Kadenz.Umfang = 1 Then SeiteHandle.DrawString(md_language.Übersetzen(529) & Get_Tonart(), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))


            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)
            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)

            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + 270, _backBuffer.Width, _backBuffer.Height - 370)
            SeiteHandle.DrawString(md_language.Übersetzen(424), New Font("Arial", 8), Brushes.Black, ts_symbol_locations(1) - 50, e.MarginBounds.Top + 170 + 100)
            sf_Zentriert.Alignment = StringAlignment.Center
            sf_Zentriert.LineAlignment = StringAlignment.Near

            For h = 1 To Anzahl_Noten

                Dim sf3 As Rectangle
                sf3.Y = e.MarginBounds.Top + 270
                sf3.X = e.MarginBounds.Left + ts_symbol_locations(h) * sf2
                sf3.Width = CInt((ts_symbol_locations(2) - ts_symbol_locations(1)) * sf2)
                sf3.Height = 50
                SeiteHandle.DrawString(md_kadenzen.Get_Kadenz_Bezeichnung(h), New Font("Arial", 8), Brushes.Black, sf3, sf_Zentriert)

            Next

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(87), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        ElseIf Tonsatz_Aufgabentyp = 12 Then

            SeiteHandle.DrawString(md_language.Übersetzen(429), Fn_Titel, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top))

            SeiteHandle.DrawString(md_skalen.Skalen_Get_Aufgabe(), Fn_Tonart, System.Drawing.Brushes.Black, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 30))

            sf2 = CSng(e.MarginBounds.Width / _backBuffer.Width)
            SeiteHandle.DrawImage(Me._backBuffer, CSng(e.MarginBounds.Left), CSng(e.MarginBounds.Top + 100), CSng(e.MarginBounds.Width), Me._backBuffer.Height * sf2)

            SeiteHandle.FillRectangle(Brushes.White, 0, e.MarginBounds.Top + 100 + 270, _backBuffer.Width, _backBuffer.Height - 370)

            SeiteHandle.DrawString(md_main.Get_Print_SideText(0) & md_language.Übersetzen(429), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left + 10), CSng(e.MarginBounds.Height - 300), sf)
            SeiteHandle.DrawString(md_main.Get_Print_SideText(1), SeitenTextFont, SeitenTextBrush, CSng(e.PageSettings.PrintableArea.Left), CSng(e.MarginBounds.Height - 300), sf)

        End If

        SeitenTextFont.Dispose()
        sf.Dispose()
        sf_Zentriert.Dispose()
        Fn_Titel.Dispose()
        Fn_Tonart.Dispose()
    End Sub

    Private Sub btn_stimme_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_stimme_5.Click
        Edit_Stimme = 5
        btn_stimme_1.Checked = False
        btn_stimme_2.Checked = False
        btn_stimme_3.Checked = False
        btn_stimme_4.Checked = False
        btn_stimme_5.Checked = True
        btn_hand.Checked = False
    End Sub

    ''' <summary>
    ''' Unchecks the other two length buttons; in editor mode Add_Note reads which one is checked.
    ''' </summary>
    Private Sub btn_viertel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_viertel.Click
        btn_halbe.Checked = False
        btn_ganze.Checked = False
    End Sub

    Private Sub btn_halbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_halbe.Click
        btn_viertel.Checked = False
        btn_ganze.Checked = False
    End Sub

    Private Sub btn_ganze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ganze.Click
        btn_viertel.Checked = False
        btn_halbe.Checked = False

    End Sub

    ''' <summary>
    ''' Changes the number of positions in editor mode. Growing keeps Funktionen, Taktstrich and
    ''' Notendauer with ReDim Preserve, since the position is their last dimension, the only one
    ''' Preserve may change. ts_fehlerliste and Funktion_Editier_Bereich start over empty, and only
    ''' the new positions get an empty Zusatz and a fresh error entry. Shrinking only lowers
    ''' Anzahl_Noten, and the surplus entries are ignored. Val reads leading digits, so "6x" gives
    ''' 6, while 0 or plain text gives a message.
    ''' </summary>
    Private Sub btn_anzahl_noten_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_anzahl_noten_ok.Click
        Dim Alte_Anzahl As Integer = Anzahl_Noten
        If Val(txt_anzahl_noten.Text) > 0 Then
            Anzahl_Noten = CInt(Val(txt_anzahl_noten.Text))

            If Alte_Anzahl < Anzahl_Noten Then
                ReDim Preserve Funktionen(Anzahl_Noten)
                ReDim ts_fehlerliste(Anzahl_Noten)
                ReDim Preserve Taktstrich(Anzahl_Noten)
                ReDim Preserve Notendauer(4, Anzahl_Noten)
                ReDim Funktion_Editier_Bereich(Anzahl_Noten)
                For a As Integer = Alte_Anzahl + 1 To Anzahl_Noten
                    Funktionen(a).Zusatz = New String(0) {}
                    Funktionen(a).Zusatz(0) = ""
                    ts_fehlerliste(a).Fehler = False
                    ts_fehlerliste(a).Beschreibung = New Collection
                Next
            End If

            Me.Refresh()
        Else
            MsgBox(md_language.Übersetzen(530))
        End If

    End Sub

    ''' <summary>
    ''' Replaces all barlines with the typed list, e.g. "2,4,6" for 8 positions. Every entry must
    ''' lie strictly between 0 and Anzahl_Noten, so no barline can follow the last position. An
    ''' empty box reads as 0 and is refused, and on any bad entry nothing changes.
    ''' </summary>
    Private Sub txt_taktstriche_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_taktstriche_ok.Click

        Dim Striche As String = Trim(txt_taktstriche.Text)
        Dim Taktstriche() As String
        Dim a As Integer
        Taktstriche = Striche.Split(",")

        For a = 0 To Taktstriche.Length - 1
            If Val(Taktstriche(a)) >= Anzahl_Noten Or Val(Taktstriche(a)) <= 0 Then
                MsgBox(md_language.Übersetzen(531) & Taktstriche(a) & md_language.Übersetzen(532), vbInformation)
                Exit Sub
            End If
        Next

        a = 0
        ReDim Taktstrich(Anzahl_Noten)

        If Taktstriche.Length > 0 Then
            For a = 0 To Taktstriche.Length - 1
                Taktstrich(CInt(Val(Taktstriche(a)))) = True
            Next
        End If

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Saves the editor sheet in the format Load_Tonsatz_Datei reads. Only voice 4 of row 1 is
    ''' written, one line per position ending in ",4", whether or not the slot is used. The
    ''' functions follow, one line per position, with the additions joined by "/". Barlines are
    ''' written as "2,4" for positions 2 and 4, or as an empty line.
    ''' </summary>
    Private Sub btn_speichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_speichern.Click

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim Dateiname As String = SaveFileDialog1.FileName

            If File.Exists(Dateiname) = True Then
                ' An existing file is overwritten only after a Yes.
                If MsgBox(md_language.Übersetzen(533), vbInformation + vbYesNo) = vbNo Then Exit Sub
            End If

            Dim Datei As StreamWriter = Nothing

            Try
                Datei = File.CreateText(Dateiname)
            Catch ex As Exception
                MsgBox(md_language.Übersetzen(534) & ex.Message, vbInformation)
                Exit Sub
            End Try


            Datei.WriteLine(Takt)
            Datei.WriteLine(CStr(Tonart_i))
            Datei.WriteLine(CStr(Tongeschlecht))

            Datei.WriteLine(CStr(Anzahl_Noten))

            Dim a As Integer = 0
            Dim b As String = ""

            For a = 1 To Anzahl_Noten
                If Taktstrich(a) = True Then b = b & CStr(a) & ","
            Next
            If Len(b) > 0 Then
                b = Mid(b, 1, Len(b) - 1)
            End If
            Datei.WriteLine(b)


            Datei.WriteLine("<noten>")
            For a = 1 To Anzahl_Noten

                b = ""

                Dim Daten() As String = {TaktNoten(1, a, 4).Oktave.ToString, ",", TaktNoten(1, a, 4).Tonhöhe.ToString, ",", TaktNoten(1, a, 4).Vorzeichen.ToString, ",", TaktNoten(1, a, 4).Dauer.ToString, ",", a.ToString, ",4"}
                b = String.Concat(Daten)
                Datei.WriteLine(b)

            Next

            Datei.WriteLine("<ende_noten>")

            For a = 1 To Anzahl_Noten

                ' String.Concat treats a Nothing Basston or Funktion as an empty string.
                Dim Daten() As String = {Funktionen(a).Basston, ",", Funktionen(a).Funktion, ",", Zusätze_Zusammenfügen(Funktionen(a).Zusatz).Replace(",", "/")}
                b = String.Concat(Daten)
                Datei.WriteLine(b)
            Next

            Datei.Close()

            MsgBox(md_language.Übersetzen(535), vbInformation)

        End If
    End Sub

    ''' <summary>
    ''' Finds the first n from 1 to 10000 for which md_xml.Pfad_XML &amp; Sub_ID &amp; n &amp;
    ''' ".xml" does not exist, and returns Sub_ID &amp; n without folder or extension. If all of
    ''' them exist, the loop ends with n = 10001, and that value is returned.
    ''' </summary>
    Private Function Get_Next_Free_File(ByVal Sub_ID As String) As String
        Dim FreeFound As String = "0"
        Dim a As Integer
        For a = 1 To 10000
            If File.Exists(md_xml.Pfad_XML & Sub_ID & a.ToString & ".xml") = False Then
                FreeFound = a.ToString
                Exit For
            End If
        Next
        Return Sub_ID & a.ToString
    End Function

    ''' <summary>
    ''' Resets the editor dialog, shows it modally, and disposes this control once the dialog
    ''' closes.
    ''' </summary>
    Private Sub btn_neu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_neu.Click
        frm_tonsatzeditor.Tonsatzeditor_Zurücksetzen()
        frm_tonsatzeditor.ShowDialog()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the help form and loads the page named by translation 536 from the help folder.
    ''' </summary>
    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        frm_hilfe.Show()
        frm_hilfe.WebBrowser1.Navigate(md_xml.Pfad_HELP & md_language.Übersetzen(536))
    End Sub
End Class
