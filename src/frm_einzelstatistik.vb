''' <summary>
''' Shows the result of one finished exercise together with a chart of earlier results for the same
''' task type. The caller fills Gesamtpunkte, Erreichte_Punkte and Aufgabentyp before the form
''' loads, because Load derives the percentage from them. Load also reads the stored history and
''' appends the current result as its last entry. Panel1_Paint draws up to the last 20 entries and
''' stores each point's hit rectangle in Ergebnisse, which Panel1_MouseMove reads to show the date
''' and percentage under the cursor. On closing, the result is added to the history unless
''' chk_statistik is checked.
''' </summary>
Public Class frm_einzelstatistik
    Inherits System.Windows.Forms.Form

    'BackBuffer - Bild, auf das die Hintergrundvisualisierung erst gerendert wird,
    'bevor es auf das Panel-Objekt übertragen wird
    Private _backBuffer As Drawing.Bitmap

    Public Gesamtpunkte As Integer
    Public Erreichte_Punkte As Integer
    Public Aufgabentyp As Integer
    ''' <summary>
    ''' Percentage rounded to one decimal in Load, and the value passed to the history when the form
    ''' closes.
    ''' </summary>
    Public Erreicht_Prozent As Single
    ''' <summary>
    ''' Stored history for Aufgabentyp plus the current result; the Bereich of each entry is only
    ''' filled once Panel1_Paint has drawn it.
    ''' </summary>
    Private Ergebnisse() As Ergebnis_Info

    Private Sub frm_einzelstatistik_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.chk_statistik.Checked = False Then
            ' Relies on Erreicht_Prozent having been computed in Load.
            Call Add_Ergebnisse_History(Aufgabentyp, Erreicht_Prozent)
        End If
    End Sub

    Private Sub frm_einzelstatistik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Übersetzen(143)
        Me.GroupBox1.Text = Übersetzen(144)
        Me.Label1.Text = Übersetzen(145)
        Me.Label4.Text = Übersetzen(146)
        Me.Label6.Text = Übersetzen(147)
        Me.Label8.Text = Übersetzen(148)
        Me.Label10.Text = Übersetzen(149)
        Me.GroupBox2.Text = Übersetzen(150)
        Me.Label11.Text = Übersetzen(151)
        Me.Label12.Text = Übersetzen(152)
        Me.Label13.Text = Übersetzen(153)
        Me.chk_durchschnitt.Text = Übersetzen(155)
        Me.chk_tendenz.Text = Übersetzen(156)
        Me.GroupBox3.Text = Übersetzen(154)
        Me.chk_statistik.Text = Übersetzen(157)
        Me.btn_starten.Text = Übersetzen(158)
   
        'Mittig über dem Hauptfenster positionieren
        Me.Location = New System.Drawing.Point(frm_main.Location.X + (frm_main.Width - Me.Width) \ 2, frm_main.Location.Y + (frm_main.Height - Me.Height) \ 2)
        'Hauptinformation eintragen
        Me.lbl_aufgabentyp.Text = Get_Aufgabenname(Aufgabentyp)
        ' This adds the task name to the translated title set above, so it must stay after it.
        Me.Text = Übersetzen(143) & " " & Get_Aufgabenname(Aufgabentyp)
        Me.lbl_benutzer.Text = frm_main.Benutzername
        Me.lbl_punkte_erreicht.Text = Erreichte_Punkte.ToString
        Me.lbl_punkte_maximal.Text = Gesamtpunkte.ToString
        ' Example: 17 of 20 points gives 100 / 20 * 17 = 85, shown as "85%".
        Me.lbl_punkte_prozent.Text = Math.Round(100 / Gesamtpunkte * Me.Erreichte_Punkte, 1).ToString & "%"
        Me.Erreicht_Prozent = Math.Round(100 / Gesamtpunkte * Me.Erreichte_Punkte, 1)

        'Statistik laden
        Ergebnisse = Get_Ergebnisse_History(Aufgabentyp)
        '+1, damit der Platz für das aktuelle bleibt
        If Ergebnisse.Length > 1 Then
            ' The new upper bound equals the old length, so the array grows by exactly one; with 5
            ' stored results the current one goes to index 5.
            ReDim Preserve Ergebnisse(Ergebnisse.Length)
            Ergebnisse(Ergebnisse.Length - 1).Datum = Get_Date_DDMMYYYY()
            Ergebnisse(Ergebnisse.Length - 1).Prozentsatz = Erreicht_Prozent
            Me.GroupBox2.Text = Übersetzen(150) & " (" & Get_Aufgabenname(Aufgabentyp) & ")"
            Me.Panel1.Enabled = True
        Else
            ' With no stored result or only one, no chart is shown: the disabled panel makes Paint
            ' and MouseMove return at once.
            Me.Panel1.Enabled = False
        End If

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Panel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove
        If Me.Panel1.Enabled = False Then Exit Sub

        For i = 0 To Ergebnisse.Length - 1
            ' Inclusive test against the 8x8 rectangles set in Paint; the first matching entry in
            ' array order wins.
            If e.X >= Ergebnisse(i).Bereich.X And e.X <= Ergebnisse(i).Bereich.Width + Ergebnisse(i).Bereich.X And e.Y >= Ergebnisse(i).Bereich.Y And e.Y <= Ergebnisse(i).Bereich.Y + Ergebnisse(i).Bereich.Height Then
                Me.Panel1.Cursor = Cursors.Hand
                Me.txt_datum.Text = Ergebnisse(i).Datum
                Me.txt_ergebnis.Text = Math.Round(Ergebnisse(i).Prozentsatz, 1).ToString & "%"
                Exit Sub
            End If
        Next
        ' No point under the cursor, so the cursor and both text boxes are reset.
        Me.Panel1.Cursor = Cursors.Arrow
        Me.txt_datum.Text = ""
        Me.txt_ergebnis.Text = ""

    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        If Me.Panel1.Enabled = False Then Exit Sub

        'Zeichenfläche: links Platz für die Prozentangaben, unten bleibt Label11 frei
        Dim Links As Integer = 30
        Dim Oben As Integer = 8
        Dim Breite As Integer = Me.Panel1.ClientSize.Width - Links - 10
        Dim Höhe As Integer = Me.Label11.Top - Oben - 8
        'Nur die letzten 20 Übungen, die aktuelle ist die letzte
        Dim Start As Integer = Math.Max(0, Ergebnisse.Length - 20)
        Dim Anzahl As Integer = Ergebnisse.Length - Start
        Dim Punkte(Anzahl - 1) As Point
        Dim Summe, Summe_XY, Summe_XX, Steigung, Achsenabschnitt As Single
        Dim i As Integer

        ' The bitmap is created once, with the panel's size at the first paint, and is reused
        ' afterwards.
        If _backBuffer Is Nothing Then _backBuffer = New Drawing.Bitmap(Me.Panel1.ClientSize.Width, Me.Panel1.ClientSize.Height)
        Dim g As Graphics = Graphics.FromImage(_backBuffer)
        Dim Schrift As New Font("Arial", 7)
        g.Clear(Me.Panel1.BackColor)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        'Achsen mit 0% und 100%
        g.DrawLine(Pens.LightGray, Links, Oben, Links + Breite, Oben)
        g.DrawLine(Pens.Gray, Links, Oben, Links, Oben + Höhe)
        g.DrawLine(Pens.Gray, Links, Oben + Höhe, Links + Breite, Oben + Höhe)
        g.DrawString("100%", Schrift, Brushes.Gray, 0, Oben - 6)
        g.DrawString("0%", Schrift, Brushes.Gray, 8, Oben + Höhe - 6)

        'Punkte berechnen und Bereich für Panel1_MouseMove setzen
        For i = 0 To Anzahl - 1
            ' X spreads the points evenly over Breite. Y is inverted so that 100% lies at Oben and
            ' 0% at Oben + Höhe; with Höhe 100, 85% lands 15 pixels below Oben.
            Punkte(i) = New Point(Links + CInt(Breite * i / (Anzahl - 1)), Oben + Höhe - CInt(Höhe * Ergebnisse(Start + i).Prozentsatz / 100))
            ' Rectangle centred on the point, used both to draw the dot and for hit testing in
            ' MouseMove.
            Ergebnisse(Start + i).Bereich = New Rectangle(Punkte(i).X - 4, Punkte(i).Y - 4, 8, 8)
            ' Sums for the mean and for the least-squares fit, with x taken as the index i.
            Summe += Ergebnisse(Start + i).Prozentsatz
            Summe_XY += i * Ergebnisse(Start + i).Prozentsatz
            Summe_XX += i * i
        Next

        'Durchschnittslinie
        If Me.chk_durchschnitt.Checked Then
            ' The mean percentage is mapped to a Y coordinate in the same way as the points.
            Dim Durchschnitt_Y As Integer = Oben + Höhe - CInt(Höhe * Summe / Anzahl / 100)
            Dim Stift_Durchschnitt As New Pen(Color.Green)
            Stift_Durchschnitt.DashStyle = Drawing2D.DashStyle.Dash
            g.DrawLine(Stift_Durchschnitt, Links, Durchschnitt_Y, Links + Breite, Durchschnitt_Y)
        End If

        'Tendenzlinie (Ausgleichsgerade nach der Methode der kleinsten Quadrate)
        If Me.chk_tendenz.Checked Then
            ' Sum of 0 to Anzahl - 1; Anzahl 4 gives 6.
            Dim Summe_X As Single = Anzahl * (Anzahl - 1) / 2
            ' Standard least-squares slope and intercept in percent per exercise.
            Steigung = (Anzahl * Summe_XY - Summe_X * Summe) / (Anzahl * Summe_XX - Summe_X * Summe_X)
            Achsenabschnitt = (Summe - Steigung * Summe_X) / Anzahl
            Dim Stift_Tendenz As New Pen(Color.Orange)
            Stift_Tendenz.DashStyle = Drawing2D.DashStyle.Dot
            ' The fitted line is evaluated at x = 0 and x = Anzahl - 1, the left and right edges
            ' of the plot area.
            g.DrawLine(Stift_Tendenz, Links, Oben + Höhe - CInt(Höhe * Achsenabschnitt / 100), Links + Breite, Oben + Höhe - CInt(Höhe * (Achsenabschnitt + Steigung * (Anzahl - 1)) / 100))
        End If

        'Linienzug der Ergebnisse, das aktuelle Ergebnis rot
        g.DrawLines(Pens.DarkBlue, Punkte)
        For i = 0 To Anzahl - 1
            ' The last plotted entry is the current result appended in Load.
            If i = Anzahl - 1 Then
                g.FillEllipse(Brushes.Red, Ergebnisse(Start + i).Bereich)
            Else
                g.FillEllipse(Brushes.DarkBlue, Ergebnisse(Start + i).Bereich)
            End If
        Next
        g.Dispose()

        ' Copies the finished image to the panel in one step.
        e.Graphics.DrawImage(_backBuffer, 0, 0)
    End Sub

    Private Sub chk_durchschnitt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_durchschnitt.CheckedChanged
        ' Refresh repaints at once, so the average line appears or disappears immediately.
        Me.Panel1.Refresh()
    End Sub

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        ' Closing raises FormClosing, which saves the result unless chk_statistik is checked.
        Me.Close()
    End Sub

    Private Sub chk_tendenz_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_tendenz.CheckedChanged
        Me.Panel1.Refresh()
    End Sub
End Class
