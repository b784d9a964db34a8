' Builds and grades an interval-reading exercise. Int_Ablesen_Vorbereiten draws random note pairs,
' shows them in a ctl_tonsatz on frm_main and places drop-down lists under each pair.
' Int_Ablesen_Überprüfen compares the selections with the stored answers and opens
' frm_einzelstatistik with the score, and Int_Ablesen_Deaktivieren removes the controls again. The
' module-level fields carry state between these calls, so Vorbereiten must run before Überprüfen.
' Get_Intevall_Name supplies the answer text that both the task filter and the grading rely on.
Imports System.Collections.ObjectModel

Module md_int_ablesen
    ''' <summary>
    ''' Created in Int_Ablesen_Vorbereiten and disposed in Int_Ablesen_Deaktivieren; Nothing between
    ''' those calls.
    ''' </summary>
    Private TonsatzControl As ctl_tonsatz
    ''' <summary>
    ''' One task: the two drawn notes plus the answer values computed from them when the task was
    ''' accepted.
    ''' </summary>
    Structure Intervall_Lösung
        Dim Lösung_Halbtöne As Integer
        Dim Lösung_Ganztöne As Integer
        Dim Lösung_Bezeichnung As String
        Dim Note_1 As Ton_Info
        Dim Note_2 As Ton_Info
    End Structure
    ''' <summary>
    ''' Indexed from 1 to Anzahl; element 0 is allocated by ReDim but never filled.
    ''' </summary>
    Private Aufgaben() As Intervall_Lösung
    Private Anzahl As Integer
    ''' <summary>
    ''' Interval numbers (staff-step differences 0 to 9) the user chose; they both filter the drawn
    ''' tasks and decide which entries cbo_intervall offers.
    ''' </summary>
    Private Auswahl As Collection(Of Integer)
    ''' <summary>
    ''' Exercise mode copied from the settings: 0 asks only for the interval number, 1 and 2 also
    ''' ask for a quality word in cbo_intervall2.
    ''' </summary>
    Private Art As Integer
    ''' <summary>
    ''' Two entries per task: odd index for the lower note, even index for the upper note, starting
    ''' at 1.
    ''' </summary>
    Private SendeNoten() As ctl_tonsatz.Noten_Info
    ''' <summary>
    ''' cbo_intervall holds the interval-number choice and cbo_intervall2 holds the quality choice;
    ''' both are indexed by task from 1.
    ''' </summary>
    Private cbo_intervall() As ComboBox
    Private cbo_intervall2() As ComboBox
    ''' <summary>
    ''' Removing the staff from the form before disposing it keeps the form from holding a disposed
    ''' child.
    ''' </summary>
    Public Sub Int_Ablesen_Deaktivieren()
        frm_main.Controls.Remove(TonsatzControl)
        If TonsatzControl IsNot Nothing Then TonsatzControl.Dispose()
        TonsatzControl = Nothing
        ' Controls_Freigeben gets the panel while it still holds its children, before Clear
        ' empties it.
        Controls_Freigeben(frm_main.pnl_int_ablesen_eingabe)
        frm_main.pnl_int_ablesen_eingabe.Controls.Clear()
        cbo_intervall = Nothing
        cbo_intervall2 = Nothing
    End Sub

    ''' <summary>
    ''' The staff's Y position places it directly below pnl_ts_header, overlapping it by one pixel.
    ''' </summary>
    Public Sub Int_Ablesen_Vorbereiten()
        TonsatzControl = New ctl_tonsatz
        With TonsatzControl
            .Location = New Point(0, 38 + frm_main.pnl_ts_header.Height - 1)
        End With
        TonsatzControl.Height = 170
        ' Anzahl is re-read from the settings here, which also undoes the doubling done in
        ' Int_Ablesen_Überprüfen.
        Anzahl = frm_main.var_Int_Ablesen.Anzahl
        Art = frm_main.var_Int_Ablesen.Art
        ReDim Aufgaben(Anzahl)

        ReDim SendeNoten(Anzahl * 2)
        Randomize()
        Dim Zufallsgenerator As New System.Random
        Auswahl = New Collection(Of Integer)
        Dim Intervall As Integer
        Dim Halbtoene As Integer
        ' The settings collection is read from index 1, so it is treated as 1-based.
        For n As Integer = 1 To frm_main.var_Int_Ablesen.Auswahl.Count
            Auswahl.Add(frm_main.var_Int_Ablesen.Auswahl(n))
        Next
        Dim x As Integer = 0
        For x = 1 To Anzahl
            Dim Ton1 As New Ton_Info
            Dim Ton2 As New Ton_Info
            Dim IntA As Integer
            Dim IntB As Integer
            Dim bez As String
            ' Redraws until a pair has a non-empty name and an interval number in Auswahl. At
            ' least one selected interval must be reachable, or the loop does not end.
            Do
                ' IntA is 1 to 12 and IntB is IntA to 12, so the second note is never below the
                ' first on the staff.
                IntA = Zufallsgenerator.Next(1, 13)
                IntB = Zufallsgenerator.Next(IntA, 13)
                ' Maps the 1-to-12 draw onto seven note steps in two octaves, e.g. IntA 9 gives
                ' TonNr 2, Oktave 1.
                Ton1.TonNr = (IntA - 1) Mod 7 + 1
                Ton2.TonNr = (IntB - 1) Mod 7 + 1
                Ton1.Oktave = (IntA - 1) \ 7
                Ton2.Oktave = (IntB - 1) \ 7
                ' Each note independently gets one of three accidental values, 0 to 2, so
                ' intervals of the same step size can differ in semitones.
                Ton1.Vorzeichen = Zufallsgenerator.Next(3)
                Ton2.Vorzeichen = Zufallsgenerator.Next(3)
                ' Since (IntA-1) equals Oktave*7+TonNr-1, this is just IntB-IntA, 0 to 11.
                ' Get_Intevall_Name names nothing above 9, so 10 and 11 are always redrawn.
                Intervall = Ton2.Oktave * 7 + Ton2.TonNr - (Ton1.Oktave * 7 + Ton1.TonNr)
                ' Semitone distance as the difference of the two pitch numbers returned by
                ' Get_MIDI_Tonhöhe, each parsed with Val.
                Halbtoene = Val(Get_MIDI_Tonhöhe(Ton2.Oktave, Ton2.TonNr, Ton2.Vorzeichen)) - Val(Get_MIDI_Tonhöhe(Ton1.Oktave, Ton1.TonNr, Ton1.Vorzeichen))
                bez = Get_Intevall_Name(Intervall, Halbtoene, Art)
                If Art = 0 Then
                    If bez <> "" And Auswahl.Contains(Intervall) Then Exit Do
                ElseIf Art = 1 And bez <> "" And Auswahl.Contains(Intervall) Then
                    If InStr(bez, Übersetzen(405)) = 0 And InStr(bez, Übersetzen(406)) = 0 Then
                        Exit Do
                    End If
                ElseIf Art = 2 And bez <> "" And Auswahl.Contains(Intervall) Then
                    Exit Do
                End If
            Loop
            Aufgaben(x).Lösung_Bezeichnung = bez
            Aufgaben(x).Lösung_Ganztöne = Intervall
            Aufgaben(x).Lösung_Halbtöne = Halbtoene
            Aufgaben(x).Note_1 = Ton1
            Aufgaben(x).Note_2 = Ton2
        Next
        ' One empty function label per note, so the staff draws notes without function symbols;
        ' index 0 is unused.
        Dim Funktionen(Anzahl * 2) As ctl_tonsatz.Funktionseigenschaft
        For x = 1 To Anzahl * 2
            Funktionen(x).Funktion = ""
            Funktionen(x).Basston = ""
            ReDim Funktionen(x).Zusatz(0)
            Funktionen(x).Zusatz(0) = ""
        Next
        ' x walks even indices, so x/2 is the task number: x=4 fills SendeNoten(3) and (4) from
        ' task 2.
        For x = 2 To Anzahl * 2 Step 2
            SendeNoten(x - 1).Oktave = Aufgaben(x / 2).Note_1.Oktave
            SendeNoten(x - 1).Tonhöhe = Aufgaben(x / 2).Note_1.TonNr
            SendeNoten(x - 1).Vorzeichen = Aufgaben(x / 2).Note_1.Vorzeichen
            SendeNoten(x).Oktave = Aufgaben(x / 2).Note_2.Oktave
            SendeNoten(x).Tonhöhe = Aufgaben(x / 2).Note_2.TonNr
            SendeNoten(x).Vorzeichen = Aufgaben(x / 2).Note_2.Vorzeichen
        Next
        TonsatzControl.Load_Tonsatz_Manuell(Anzahl * 2, "", 0, 0, 1, SendeNoten, Funktionen, 7)
        frm_main.Controls.Add(TonsatzControl)
        frm_main.pnl_int_ablesen_eingabe.Visible = True
        ' The input panel starts on the staff's last pixel row, and the header panel takes over
        ' pnl_ts_header's Y position.
        frm_main.pnl_int_ablesen_eingabe.Location = New Point(0, TonsatzControl.Location.Y + TonsatzControl.Height - 1)
        frm_main.pnl_int_ablesen_header.Visible = True
        frm_main.pnl_int_ablesen_header.Location = New Point(0, frm_main.pnl_ts_header.Location.Y)
        x = 0
        ReDim cbo_intervall(Anzahl)
        ReDim cbo_intervall2(Anzahl)
        For x = 1 To Anzahl
            cbo_intervall(x) = New ComboBox
            cbo_intervall2(x) = New ComboBox
            ' The names added here in order 349 to 358 are the same texts Get_Intevall_Name
            ' returns in mode 0, which lets Überprüfen compare strings directly.
            If Auswahl.Contains(0) Then cbo_intervall(x).Items.Add(Übersetzen(349))
            If Auswahl.Contains(1) Then cbo_intervall(x).Items.Add(Übersetzen(350))
            If Auswahl.Contains(2) Then cbo_intervall(x).Items.Add(Übersetzen(351))
            If Auswahl.Contains(3) Then cbo_intervall(x).Items.Add(Übersetzen(352))
            If Auswahl.Contains(4) Then cbo_intervall(x).Items.Add(Übersetzen(353))
            If Auswahl.Contains(5) Then cbo_intervall(x).Items.Add(Übersetzen(354))
            If Auswahl.Contains(6) Then cbo_intervall(x).Items.Add(Übersetzen(355))
            If Auswahl.Contains(7) Then cbo_intervall(x).Items.Add(Übersetzen(356))
            If Auswahl.Contains(8) Then cbo_intervall(x).Items.Add(Übersetzen(357))
            If Auswahl.Contains(9) Then cbo_intervall(x).Items.Add(Übersetzen(358))
            ' The quality list differs by mode: mode 2 adds texts 362 and 363 around the three
            ' entries of mode 1.
            If Art = 1 Then
                cbo_intervall2(x).Items.Add(Übersetzen(359))
                cbo_intervall2(x).Items.Add(Übersetzen(360))
                cbo_intervall2(x).Items.Add(Übersetzen(361))
            ElseIf Art = 2 Then
                cbo_intervall2(x).Items.Add(Übersetzen(362))
                cbo_intervall2(x).Items.Add(Übersetzen(359))
                cbo_intervall2(x).Items.Add(Übersetzen(360))
                cbo_intervall2(x).Items.Add(Übersetzen(361))
                cbo_intervall2(x).Items.Add(Übersetzen(363))
            End If
            ' In mode 0 cbo_intervall2 is still created but never placed on the panel.
            If Art > 0 Then
                cbo_intervall2(x).DropDownStyle = ComboBoxStyle.DropDownList
                cbo_intervall2(x).ForeColor = Color.Black
                cbo_intervall2(x).BackColor = Color.White
                ' Width is two note spacings so one box spans both notes of a task, and it starts
                ' at the x position of the task's first note (index x*2-1).
                cbo_intervall2(x).Width = (TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)) * 2
                cbo_intervall2(x).Location = New Point(TonsatzControl.ts_symbol_locations(x * 2 - 1), 10)
                frm_main.pnl_int_ablesen_eingabe.Controls.Add(cbo_intervall2(x))
                cbo_intervall2(x).BringToFront()
            End If
            ' DropDownList forces a choice from the list, so SelectedItem is either Nothing or one
            ' of the added names.
            cbo_intervall(x).DropDownStyle = ComboBoxStyle.DropDownList
            cbo_intervall(x).ForeColor = Color.Black
            cbo_intervall(x).BackColor = Color.White
            cbo_intervall(x).Width = (TonsatzControl.ts_symbol_locations(2) - TonsatzControl.ts_symbol_locations(1)) * 2
            cbo_intervall(x).Location = New Point(TonsatzControl.ts_symbol_locations(x * 2 - 1), 35)
            frm_main.pnl_int_ablesen_eingabe.Controls.Add(cbo_intervall(x))
            cbo_intervall(x).BringToFront()
        Next
        Dim ablabel As New Label
        ablabel.Text = Übersetzen(364)
        ablabel.TextAlign = ContentAlignment.MiddleCenter
        ablabel.BackColor = Color.Transparent
        ablabel.AutoSize = False
        ablabel.Location = New Point(10, 10)
        ablabel.Width = 50
        ablabel.Height = 40
        frm_main.pnl_int_ablesen_eingabe.Controls.Add(ablabel)
    End Sub

    ''' <summary>
    ''' Grades every task, marks each box green or orange-red, writes the full answer under wrong or
    ''' empty tasks, and hands the score to frm_einzelstatistik.
    ''' </summary>
    Public Sub Int_Ablesen_Überprüfen()
        Dim x As Integer
        ' Answer labels sit 40 pixels below each cbo_intervall, i.e. under the interval-number
        ' box.
        Dim Labels(Anzahl) As Label
        Dim bewerten As Integer
        For x = 1 To Anzahl
            Labels(x) = New Label
            Labels(x).AutoSize = False
            Labels(x).TextAlign = ContentAlignment.TopCenter
            Labels(x).Width = cbo_intervall(x).Width
            Labels(x).Height = 40
            Labels(x).BackColor = Color.Transparent
            Labels(x).ForeColor = Color.Black
            Labels(x).Location = New Point(cbo_intervall(x).Location.X, cbo_intervall(x).Location.Y + 40)
            Labels(x).Text = ""
            Dim lösung_teile() As String
            ' Mode 0 gives one point per task: the selected name must equal the stored name,
            ' ignoring case.
            If Art = 0 Then
                If IsNothing(cbo_intervall(x).SelectedItem) Then
                    cbo_intervall(x).BackColor = Color.OrangeRed
                    Labels(x).Text = Aufgaben(x).Lösung_Bezeichnung
                Else
                    If Aufgaben(x).Lösung_Bezeichnung.ToLower = cbo_intervall(x).SelectedItem.ToString.ToLower Then
                        bewerten += 1
                        cbo_intervall(x).BackColor = Color.LightGreen
                    Else
                        cbo_intervall(x).BackColor = Color.OrangeRed
                        Labels(x).Text = Aufgaben(x).Lösung_Bezeichnung
                    End If
                End If
            Else
                ' Modes 1 and 2 expect the stored name as quality word, a space, then interval
                ' name; part 0 is graded against cbo_intervall2 and part 1 against cbo_intervall,
                ' one point each.
                lösung_teile = Aufgaben(x).Lösung_Bezeichnung.Split(" "c)
                If IsNothing(cbo_intervall2(x).SelectedItem) Then
                    cbo_intervall2(x).BackColor = Color.OrangeRed
                    Labels(x).Text = Aufgaben(x).Lösung_Bezeichnung
                Else
                    If cbo_intervall2(x).SelectedItem.ToString.ToLower = lösung_teile(0).ToLower Then
                        bewerten += 1
                        cbo_intervall2(x).BackColor = Color.LightGreen
                    Else
                        cbo_intervall2(x).BackColor = Color.OrangeRed
                        Labels(x).Text = Aufgaben(x).Lösung_Bezeichnung
                    End If
                End If
                If IsNothing(cbo_intervall(x).SelectedItem) Then
                    cbo_intervall(x).BackColor = Color.OrangeRed
                    Labels(x).Text = Aufgaben(x).Lösung_Bezeichnung
                Else
                    If cbo_intervall(x).SelectedItem.ToString.ToLower = lösung_teile(1).ToLower Then
                        bewerten += 1
                        cbo_intervall(x).BackColor = Color.LightGreen
                    Else
                        cbo_intervall(x).BackColor = Color.OrangeRed
                        Labels(x).Text = Aufgaben(x).Lösung_Bezeichnung
                    End If
                End If
            End If
            frm_main.pnl_int_ablesen_eingabe.Controls.Add(Labels(x))
            Labels(x).BringToFront()
        Next
        ' Two points per task in modes 1 and 2. Anzahl stays doubled until Int_Ablesen_Vorbereiten
        ' reads it from the settings again.
        If Art > 0 Then Anzahl *= 2
        TonsatzControl.ToolStrip1.Enabled = False 'Zum Abspielen
        frm_einzelstatistik.Aufgabentyp = 7
        frm_einzelstatistik.Gesamtpunkte = Anzahl
        frm_einzelstatistik.Erreichte_Punkte = bewerten
        ' The Double result is rounded to Integer: 5 of 6 points gives 83.33, stored as 83, which
        ' falls in the 75 tier.
        Dim Prozent As Integer = 100 / Anzahl * bewerten
        If Prozent = 100 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(365)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-cool.png")
        ElseIf Prozent >= 75 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(366)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley.png")
        ElseIf Prozent >= 50 Then
            frm_einzelstatistik.lbl_1.Text = Übersetzen(367)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-neutral.png")
        Else
            frm_einzelstatistik.lbl_1.Text = Übersetzen(368)
            frm_einzelstatistik.pbox_1.Image = frm_main.main_imagelist.Images("smiley-sad.png")
        End If
        ' Shown modally, so this method returns only after the statistics window closes.
        frm_einzelstatistik.ShowDialog()
    End Sub
    ''' <summary>
    ''' Returns the answer text for a step difference and semitone difference, or an empty string
    ''' when the pair has no name. The branch is chosen by the module-level Art, not by Modus.
    ''' </summary>
    Private Function Get_Intevall_Name(ByVal Tonabstand As Integer, ByVal Halbtonabstand As Integer, ByVal Modus As Integer) As String
        Dim bez As String = ""
        ' In mode 0 each step count has exactly one accepted semitone count; any other combination
        ' stays empty and the draw is repeated.
        If Art = 0 Then

            If Tonabstand = 0 And Halbtonabstand = 0 Then bez = Übersetzen(349)
            If Tonabstand = 1 And Halbtonabstand = 2 Then bez = Übersetzen(350)
            If Tonabstand = 2 And Halbtonabstand = 4 Then bez = Übersetzen(351)
            If Tonabstand = 3 And Halbtonabstand = 5 Then bez = Übersetzen(352)
            If Tonabstand = 4 And Halbtonabstand = 7 Then bez = Übersetzen(353)
            If Tonabstand = 5 And Halbtonabstand = 9 Then bez = Übersetzen(354)
            If Tonabstand = 6 And Halbtonabstand = 11 Then bez = Übersetzen(355)
            If Tonabstand = 7 And Halbtonabstand = 12 Then bez = Übersetzen(356)
            If Tonabstand = 8 And Halbtonabstand = 14 Then bez = Übersetzen(357)
            If Tonabstand = 9 And Halbtonabstand = 16 Then bez = Übersetzen(358)
        Else
            If Tonabstand = 0 Then
                If Halbtonabstand = 0 Then
                    bez = Übersetzen(369)
                ElseIf Halbtonabstand = -1 Then
                    bez = Übersetzen(370)
                ElseIf Halbtonabstand = +1 Then
                    bez = Übersetzen(371)
                End If
            ElseIf Tonabstand = 1 Then
                If Halbtonabstand = 0 Then
                    bez = Übersetzen(372)
                ElseIf Halbtonabstand = 1 Then
                    bez = Übersetzen(373)
                ElseIf Halbtonabstand = 2 Then
                    bez = Übersetzen(374)
                ElseIf Halbtonabstand = 3 Then
                    bez = Übersetzen(375)
                End If
            ElseIf Tonabstand = 2 Then
                If Halbtonabstand = 2 Then
                    bez = Übersetzen(376)
                ElseIf Halbtonabstand = 3 Then
                    bez = Übersetzen(377)
                ElseIf Halbtonabstand = 4 Then
                    bez = Übersetzen(378)
                ElseIf Halbtonabstand = 5 Then
                    bez = Übersetzen(379)
                End If
            ElseIf Tonabstand = 3 Then
                If Halbtonabstand = 4 Then
                    bez = Übersetzen(380)
                ElseIf Halbtonabstand = 5 Then
                    bez = Übersetzen(381)
                ElseIf Halbtonabstand = 6 Then
                    bez = Übersetzen(382)
                End If
            ElseIf Tonabstand = 4 Then
                If Halbtonabstand = 6 Then
                    bez = Übersetzen(383)
                ElseIf Halbtonabstand = 7 Then
                    bez = Übersetzen(384)
                ElseIf Halbtonabstand = 8 Then
                    bez = Übersetzen(385)
                End If
            ElseIf Tonabstand = 5 Then
                If Halbtonabstand = 7 Then
                    bez = Übersetzen(386)
                ElseIf Halbtonabstand = 8 Then
                    bez = Übersetzen(387)
                ElseIf Halbtonabstand = 9 Then
                    bez = Übersetzen(388)
                ElseIf Halbtonabstand = 10 Then
                    bez = Übersetzen(389)
                End If
            ElseIf Tonabstand = 6 Then
                If Halbtonabstand = 9 Then
                    bez = Übersetzen(390)
                ElseIf Halbtonabstand = 10 Then
                    bez = Übersetzen(391)
                ElseIf Halbtonabstand = 11 Then
                    bez = Übersetzen(392)
                ElseIf Halbtonabstand = 12 Then
                    bez = Übersetzen(393)
                End If
            ElseIf Tonabstand = 7 Then
                If Halbtonabstand = 11 Then
                    bez = Übersetzen(394)
                ElseIf Halbtonabstand = 12 Then
                    bez = Übersetzen(395)
                ElseIf Halbtonabstand = 13 Then
                    bez = Übersetzen(396)
                End If
            ElseIf Tonabstand = 8 Then
                If Halbtonabstand = 12 Then
                    bez = Übersetzen(397)
                ElseIf Halbtonabstand = 13 Then
                    bez = Übersetzen(398)
                ElseIf Halbtonabstand = 14 Then
                    bez = Übersetzen(399)
                ElseIf Halbtonabstand = 15 Then
                    bez = Übersetzen(400)
                End If
            ElseIf Tonabstand = 9 Then
                If Halbtonabstand = 14 Then
                    bez = Übersetzen(401)
                ElseIf Halbtonabstand = 15 Then
                    bez = Übersetzen(402)
                ElseIf Halbtonabstand = 16 Then
                    bez = Übersetzen(403)
                ElseIf Halbtonabstand = 17 Then
                    bez = Übersetzen(404)
                End If
            End If
        End If
        ' Step counts above 9 fall through every branch, so the result is empty for them.
        Return bez
    End Function
End Module
