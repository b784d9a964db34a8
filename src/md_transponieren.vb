''' <summary>
''' Runs a transposition exercise on a note sheet. Transponieren_Vorbereiten reads a melody file,
''' shows it in the source key and works out the expected notes in the target key.
''' Transponieren_Überprüfen grades the user's entries against those notes and opens the statistics
''' dialog, and Transponieren_Zurücksetzen takes the sheet down again. The three share module state:
''' the exercise in Aufgabe, the sheet control, the expected notes and one combo box that lasts for
''' the module's lifetime. Checking needs a prior preparation, since it reads the sheet and expected
''' notes that preparation creates.
''' </summary>
Module md_transponieren
    ''' <summary>
    ''' Exercise settings and both note lists for the current run; replaced on each preparation.
    ''' </summary>
    Private Aufgabe As Aufgaben_Info
    Private TonsatzControl As ctl_tonsatz
    ''' <summary>
    ''' Expected answer, set at the end of preparation; index 0 is unused, as in every note array
    ''' here.
    ''' </summary>
    Private Töne_Richtig() As Ton_Info
    ''' <summary>
    ''' Created once with the module and reused across runs; its 15 entries map to key values -7 to
    ''' 7 in the selection handler.
    ''' </summary>
    Private WithEvents cbo_vorzeichen As New ComboBox
#Region "Bibliothek"
    ''' <summary>
    ''' Undoes Transponieren_Vorbereiten by taking the sheet off the form, disposing it and emptying
    ''' the input panel.
    ''' </summary>
    Public Sub Transponieren_Zurücksetzen()
        frm_main.Controls.Remove(TonsatzControl)
        ' The panel is shared by the note-sheet exercises and holds this one's controls only while
        ' its sheet exists. The combo box is kept for the next preparation.
        If TonsatzControl IsNot Nothing Then
            TonsatzControl.Dispose()
            Controls_Freigeben(frm_main.pnl_noten_eingabe, cbo_vorzeichen)
        End If
        TonsatzControl = Nothing
        ' Runs even when no sheet existed, and also drops the key labels added during preparation.
        frm_main.pnl_noten_eingabe.Controls.Clear()
    End Sub
    ''' <summary>
    ''' For each expected note e from 1 upward, compares the user's note in TaktNoten(3, e, 1),
    ''' colours it and puts a text label at its symbol position, then stops editing and shows the
    ''' result dialog.
    ''' </summary>
    Public Sub Transponieren_Überprüfen()
        Dim n, e, CL As Integer
        Dim control() As Label
        ' Sized like Töne_Richtig so that label e belongs to note e; control(0) stays Nothing.
        ReDim control(Töne_Richtig.Length - 1)
        n = 0
        For e = 1 To Töne_Richtig.Length - 1
            control(e) = New Label
            control(e).AutoSize = False
            control(e).BackColor = Color.Transparent
            control(e).TextAlign = ContentAlignment.TopCenter
            ' Every label takes the spacing between the first two symbol positions as its width.
            control(e).Width = TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)
            control(e).Location = New Point(TonsatzControl.ts_symbol_locations(e), 10)

            With TonsatzControl.TaktNoten(3, e, 1)
                ' A note scores only if its slot is filled and both pitch number and accidental
                ' equal the expected note; Oktave is not compared, so the right pitch in another
                ' octave still counts.
                If .Belegt = True And .Tonhöhe = Töne_Richtig(e).TonNr And .Vorzeichen = Töne_Richtig(e).Vorzeichen Then
                    n += 1
                    .Farbe = Brushes.Green

                    control(e).Text = Übersetzen(237)
                    control(e).ForeColor = Color.Green
                Else
                    .Farbe = Brushes.Red

                    ' For a wrong or empty answer, the expected note goes in green into the second
                    ' slot at the same position, with the duration copied from TaktNoten(1, e, 4),
                    ' so the answer and the correction appear together.
                    TonsatzControl.TaktNoten(3, e, 2).Belegt = True
                    TonsatzControl.TaktNoten(3, e, 2).Farbe = Brushes.Green
                    TonsatzControl.TaktNoten(3, e, 2).Oktave = Töne_Richtig(e).Oktave
                    TonsatzControl.TaktNoten(3, e, 2).Tonhöhe = Töne_Richtig(e).TonNr
                    TonsatzControl.TaktNoten(3, e, 2).Vorzeichen = Töne_Richtig(e).Vorzeichen
                    TonsatzControl.TaktNoten(3, e, 2).Dauer = TonsatzControl.TaktNoten(1, e, 4).Dauer
                    control(e).Text = Übersetzen(455)
                    control(e).ForeColor = Color.Red
                End If
                frm_main.pnl_noten_eingabe.Controls.Add(control(e))
            End With
        Next

        ' These are set before Refresh so that the repaint shows the colours chosen above.
        TonsatzControl.ToolStrip1.Enabled = False
        TonsatzControl.Edit_Stimme = 0
        TonsatzControl.Refresh()
        
        ' 17 matches the task type passed to Load_Tonsatz_Manuell during preparation.
        frm_einzelstatistik.Aufgabentyp = 17
        frm_einzelstatistik.Gesamtpunkte = Töne_Richtig.Length - 1
        frm_einzelstatistik.Erreichte_Punkte = n
        ' Percentage of correct notes, rounded by CInt: 8 notes with 6 right give 75 and the
        ' second message, while 7 notes with 5 right give 71.4, which becomes 71 and the third.
        CL = CInt(100 / (Töne_Richtig.Length - 1) * n)
        ' Only a rounded result of exactly 100 earns the top message; the lower bands start at 75
        ' and 50.
        If CL = 100 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(456)
            frm_einzelstatistik.pbox_1.Image = frm_main.Main_Imagelist.Images("smiley-cool.png")
        ElseIf CL >= 75 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(457)
            frm_einzelstatistik.pbox_1.Image = frm_main.Main_Imagelist.Images("smiley.png")
        ElseIf CL >= 50 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(458)
            frm_einzelstatistik.pbox_1.Image = frm_main.Main_Imagelist.Images("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = Übersetzen(459)
            frm_einzelstatistik.pbox_1.Image = frm_main.Main_Imagelist.Images("smiley-sad.png")
        End If
        frm_einzelstatistik.ShowDialog()
    End Sub
    ''' <summary>
    ''' Caption for the source key: text 11 followed by the major and minor names of Ausgangstonart,
    ''' read from the Aufgabe of the last preparation.
    ''' </summary>
    Public Function Transponieren_Get_Tonart1()
        Return Übersetzen(11) & ": " & Get_Tonart(0, Aufgabe.Ausgangstonart) & " / " & Get_Tonart(1, Aufgabe.Ausgangstonart)
    End Function
    ''' <summary>
    ''' Same as Transponieren_Get_Tonart1, for the target key with text 12 as prefix.
    ''' </summary>
    Public Function Transponieren_Get_Tonart2()
        Return Übersetzen(12) & ": " & Get_Tonart(0, Aufgabe.Zieltonart) & " / " & Get_Tonart(1, Aufgabe.Zieltonart)
    End Function
    ''' <summary>
    ''' Reads a melody file, derives source and target notes, loads the sheet with the source notes,
    ''' lays out the input panel and stores the target notes in Töne_Richtig.
    ''' </summary>
    Public Sub Transponieren_Vorbereiten()
        ' Cleared first because the combo box outlives each run.
        cbo_vorzeichen.Items.Clear()
        cbo_vorzeichen.Items.Add(Übersetzen(497))
        cbo_vorzeichen.Items.Add(Übersetzen(498))
        cbo_vorzeichen.Items.Add(Übersetzen(499))
        cbo_vorzeichen.Items.Add(Übersetzen(500))
        cbo_vorzeichen.Items.Add(Übersetzen(501))
        cbo_vorzeichen.Items.Add(Übersetzen(502))
        cbo_vorzeichen.Items.Add(Übersetzen(503))
        cbo_vorzeichen.Items.Add(Übersetzen(504))
        cbo_vorzeichen.Items.Add(Übersetzen(505))
        cbo_vorzeichen.Items.Add(Übersetzen(506))
        cbo_vorzeichen.Items.Add(Übersetzen(507))
        cbo_vorzeichen.Items.Add(Übersetzen(508))
        cbo_vorzeichen.Items.Add(Übersetzen(509))
        cbo_vorzeichen.Items.Add(Übersetzen(510))
        cbo_vorzeichen.Items.Add(Übersetzen(511))
        Dim TSCik_Datei As String
        Dim Functions() As ctl_tonsatz.Funktionseigenschaft
        Dim TSCik_Taktstriche() As String
        Dim i As Integer
        Dim Input As System.IO.StreamReader

        Dim NIn() As ctl_tonsatz.Noten_Info
        Dim TSCik_Schlüssel As String
        Dim TSCik_inhalt() As String
        Dim ausschneider() As String
        Dim Lbl_Control As Label
        frm_main.lbl_noten.Text = Übersetzen(10)
        TonsatzControl = New ctl_tonsatz
        TonsatzControl.Location = New Point(0, 38 + frm_main.pnl_ts_header.Height - 1)
        TonsatzControl.Height = 317

        Aufgabe = New Aufgaben_Info()
        ' One unused element comes first, so the notes read below land at index 1 upward.
        ReDim Aufgabe.Ausgangstöne(0)
        ReDim Aufgabe.Zieltöne(0)
        Aufgabe.Ausgangstonart = frm_main.var_Transponieren.Ausgangstonart
        Aufgabe.Zieltonart = frm_main.var_Transponieren.Zieltonart
        Aufgabe.Vorzeichen_Manuell = frm_main.var_Transponieren.Vorzeichen_Manuell
        TSCik_Datei = pfad_programm & "data\xml\" & Get_Aufgabe("15_")

        Input = System.IO.File.OpenText(TSCik_Datei)

        ' The first line goes as-is to Load_Tonsatz_Manuell and the second to
        ' Taktstriche_Zuweisen; each later line is one note of four comma-separated fields: pitch
        ' number, accidental, octave and duration.
        TSCik_Schlüssel = Input.ReadLine()
        TSCik_inhalt = Input.ReadLine().Split(",")
        ' Do … Loop Until reads at least one note line after the two header lines, and each line
        ' grows the array by one, so three note lines fill indices 1 to 3.
        Do
            ausschneider = Input.ReadLine().Split(",")
            ReDim Preserve Aufgabe.Ausgangstöne(Aufgabe.Ausgangstöne.Length)
            With Aufgabe.Ausgangstöne(Aufgabe.Ausgangstöne.Length - 1)
                .Belegt = True
                .TonNr = Val(ausschneider(0))
                .Vorzeichen = Val(ausschneider(1))
                .Oktave = Val(ausschneider(2))
                .Dauer = Val(ausschneider(3))
            End With
        Loop Until Input.EndOfStream = True
        Input.Close()

        ' Empty function data, one entry per note, with index 0 unused.
        ReDim Functions(Aufgabe.Ausgangstöne.Length - 1)
        For i = 1 To Aufgabe.Ausgangstöne.Length - 1
            Functions(i).Funktion = ""
            Functions(i).Basston = ""
            ReDim Functions(i).Zusatz(0)
            Functions(i).Zusatz(0) = ""
        Next

        ' Target notes are derived from the notes as read, before the next loop overwrites
        ' Ausgangstöne; in the other order the target would be built from already transposed
        ' notes.
        ReDim Aufgabe.Zieltöne(Aufgabe.Ausgangstöne.Length - 1)
        For i = 1 To Aufgabe.Ausgangstöne.Length - 1
            Aufgabe.Zieltöne(i) = Transponieren_Oktave(Aufgabe.Ausgangstöne(i), Aufgabe.Zieltonart)
            Aufgabe.Zieltöne(i).Oktave += 1
        Next

        ReDim NIn(Aufgabe.Ausgangstöne.Length - 1)
        ' Overwrites each source note in place with its version in the source key, raised one
        ' octave like the target notes.
        For i = 1 To Aufgabe.Ausgangstöne.Length - 1
            Aufgabe.Ausgangstöne(i) = Transponieren_Oktave(Aufgabe.Ausgangstöne(i), Aufgabe.Ausgangstonart)
            Aufgabe.Ausgangstöne(i).Oktave += 1
        Next
        For i = 1 To Aufgabe.Ausgangstöne.Length - 1
            NIn(i).Belegt = True
            NIn(i).Farbe = Brushes.Black
            NIn(i).Oktave = Aufgabe.Ausgangstöne(i).Oktave
            NIn(i).Tonhöhe = Aufgabe.Ausgangstöne(i).TonNr
            NIn(i).Vorzeichen = Aufgabe.Ausgangstöne(i).Vorzeichen
            NIn(i).Dauer = Aufgabe.Ausgangstöne(i).Dauer
        Next
        ' The count excludes the unused index 0.
        TonsatzControl.Load_Tonsatz_Manuell(Aufgabe.Ausgangstöne.Length - 1, TSCik_Schlüssel, 0, 0, 1, NIn, Functions, 17)
        TonsatzControl.Taktstriche_Zuweisen(TSCik_inhalt)
        TonsatzControl.Notenschlüssel_Festlegen(0, 0)

        frm_main.Controls.Add(TonsatzControl)
        frm_main.pnl_noten_eingabe.Visible = True
        ' The panel starts one pixel above the sheet's lower edge, so the two overlap by one
        ' pixel.
        frm_main.pnl_noten_eingabe.Location = New Point(0, TonsatzControl.Location.Y + TonsatzControl.Height - 1)
        frm_main.pnl_noten_header.Visible = True
        frm_main.pnl_noten_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)

        Lbl_Control = New Label
        Lbl_Control.AutoSize = True
        Lbl_Control.BackColor = Color.Transparent
        Lbl_Control.ForeColor = Color.Black
        Lbl_Control.Location = New Point(10, 30)
        ' Same text as the two Transponieren_Get_Tonart captions joined by a space.
        Lbl_Control.Text = Übersetzen(11) & ": " & Get_Tonart(0, Aufgabe.Ausgangstonart) & " / " & Get_Tonart(1, Aufgabe.Ausgangstonart) & " " & Übersetzen(12) & ": " & Get_Tonart(0, Aufgabe.Zieltonart) & " / " & Get_Tonart(1, Aufgabe.Zieltonart)
        frm_main.pnl_noten_eingabe.Controls.Add(Lbl_Control)
        ' In manual mode the sheet starts with target key value 0 and the user picks the signature
        ' in the combo box; otherwise the target key is shown directly.
        If Aufgabe.Vorzeichen_Manuell = True Then
            Dim lbl_prompt As New Label
            lbl_prompt.AutoSize = True
            lbl_prompt.BackColor = Color.Transparent
            lbl_prompt.ForeColor = Color.Black
            lbl_prompt.Location = New Point(10, 52)
            lbl_prompt.Text = Übersetzen(512)
            frm_main.pnl_noten_eingabe.Controls.Add(lbl_prompt)

            cbo_vorzeichen.Width = 150
            cbo_vorzeichen.Location = New Point(lbl_prompt.Location.X + lbl_prompt.Width + 10, 50)
            cbo_vorzeichen.DropDownStyle = ComboBoxStyle.DropDownList

            frm_main.pnl_noten_eingabe.Controls.Add(cbo_vorzeichen)
            TonsatzControl.Set_Multiple_Tonart(Aufgabe.Ausgangstonart, 0)
        Else
            TonsatzControl.Set_Multiple_Tonart(Aufgabe.Ausgangstonart, Aufgabe.Zieltonart)
        End If
        ' Töne_Richtig points to the same array as Aufgabe.Zieltöne rather than a copy, since
        ' arrays are reference types.
        Töne_Richtig = Aufgabe.Zieltöne
        TonsatzControl.Notenschlüssel_Festlegen(0, 0)
    End Sub
#End Region
#Region "Funktionen"
    ''' <summary>
    ''' Returns the display name for a key value from -7 to 7: the major name is text 285 + Tonart_i
    ''' and the minor name is text 300 + Tonart_i, so 2 in minor gives text 302. Any other value
    ''' returns an empty string.
    ''' </summary>
    Private Function Get_Tonart(ByVal Tongeschlecht As Integer, ByVal Tonart_i As Integer) As String
        Dim rckgabe As String
        rckgabe = ""
        If Tongeschlecht = 0 Then 'Dur
            If Tonart_i = -7 Then rckgabe = Übersetzen(278)
            If Tonart_i = -6 Then rckgabe = Übersetzen(279)
            If Tonart_i = -5 Then rckgabe = Übersetzen(280)
            If Tonart_i = -4 Then rckgabe = Übersetzen(281)
            If Tonart_i = -3 Then rckgabe = Übersetzen(282)
            If Tonart_i = -2 Then rckgabe = Übersetzen(283)
            If Tonart_i = -1 Then rckgabe = Übersetzen(284)
            If Tonart_i = 0 Then rckgabe = Übersetzen(285)
            If Tonart_i = 1 Then rckgabe = Übersetzen(286)
            If Tonart_i = 2 Then rckgabe = Übersetzen(287)
            If Tonart_i = 3 Then rckgabe = Übersetzen(288)
            If Tonart_i = 4 Then rckgabe = Übersetzen(289)
            If Tonart_i = 5 Then rckgabe = Übersetzen(290)
            If Tonart_i = 6 Then rckgabe = Übersetzen(291)
            If Tonart_i = 7 Then rckgabe = Übersetzen(292)
        Else ' Moll
            If Tonart_i = -7 Then rckgabe = Übersetzen(293)
            If Tonart_i = -6 Then rckgabe = Übersetzen(294)
            If Tonart_i = -5 Then rckgabe = Übersetzen(295)
            If Tonart_i = -4 Then rckgabe = Übersetzen(296)
            If Tonart_i = -3 Then rckgabe = Übersetzen(297)
            If Tonart_i = -2 Then rckgabe = Übersetzen(298)
            If Tonart_i = -1 Then rckgabe = Übersetzen(299)
            If Tonart_i = 0 Then rckgabe = Übersetzen(300)
            If Tonart_i = 1 Then rckgabe = Übersetzen(301)
            If Tonart_i = 2 Then rckgabe = Übersetzen(302)
            If Tonart_i = 3 Then rckgabe = Übersetzen(303)
            If Tonart_i = 4 Then rckgabe = Übersetzen(304)
            If Tonart_i = 5 Then rckgabe = Übersetzen(305)
            If Tonart_i = 6 Then rckgabe = Übersetzen(306)
            If Tonart_i = 7 Then rckgabe = Übersetzen(307)
        End If
        Return rckgabe
    End Function
#End Region
#Region "Combobox"
    ''' <summary>
    ''' Converts the selected entry to a key value by subtracting 7, so entry 0 gives -7, entry 7
    ''' gives 0 and entry 14 gives 7; the source key stays fixed.
    ''' </summary>
    Private Sub cbo_vorzeichen_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbo_vorzeichen.SelectedIndexChanged
        TonsatzControl.Set_Multiple_Tonart(Aufgabe.Ausgangstonart, cbo_vorzeichen.SelectedIndex - 7)
        TonsatzControl.Refresh()
    End Sub
#End Region
#Region "Strukturen"
    ''' <summary>
    ''' Settings and notes of one exercise; both note arrays are used from index 1, with index 0
    ''' left empty.
    ''' </summary>
    Public Structure Aufgaben_Info
        Dim Ausgangstonart As Integer 'Ausgangstonart
        Dim Zieltonart As Integer 'Zieltonart
        Dim Ausgangstöne() As Ton_Info
        Dim Zieltöne() As Ton_Info
        Dim Vorzeichen_Manuell As Boolean 'bestimmt, ob Vorzeichen manuell wie in der Ausgangstonart auzuwählen sind
    End Structure
#End Region
End Module
