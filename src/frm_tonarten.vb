Partial Public Class frm_tonarten
    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        'Notentyp (Liste, Tasteninstrument, Orchester/Ensemble)
        'Tonart setzen
        With frm_main.var_Tonart
            ' SelectedIndex starts at 0, so "Tasteninstrument" (index 1) gives NotenTyp 2 and the
            ' task prefix "16_2_"; with nothing selected both use 0.
            .NotenTyp = cbo_anzahl_intervalle.SelectedIndex + 1
        End With

        'Layout herstellen
        Restore_Panel_Locations()
        frm_main.pnl_tonart.Location = New Point(12, 76)
        frm_main.pnl_tonart_toolbar.Location = New Point(12, 38)
        frm_main.pnl_tonart_toolbar.Visible = True
        frm_main.pnl_tonart.Visible = True

        'Aufgabe speichern:
        Dim Aufgabenname As String = Get_Aufgabe("16_" & (cbo_anzahl_intervalle.SelectedIndex + 1).ToString & "_")


        '------------------------------------------------------
        'Bilddatei laden
        Dim Pfad As String = Pfad_Programm & "data\img\" & Aufgabenname.Replace("xml", "msl")

        ' The image name is the task name with every "xml" replaced by "msl"; a missing file makes
        ' the Bitmap constructor throw before any state below is set.
        Dim tmp_bmp As New Bitmap(Pfad.Replace("\", IO.Path.DirectorySeparatorChar))
        'Bild zuweisen
        frm_main.img_noten.BackgroundImage = tmp_bmp

        'Speichern
        frm_main.var_Tonart.Bild = tmp_bmp

        ' Height over width, e.g. a 1480 x 370 image gives 0.25, so at width 740 the box is 185
        ' high.
        Dim Faktor As Double = tmp_bmp.Height / tmp_bmp.Width
        'Faktor=1 => BildFAKTOR
        frm_main.img_noten.Width = 740
        frm_main.img_noten.Height = CInt(frm_main.img_noten.Width * Faktor)
        'Hier sieht man gut: Durch die Umdimensionierung mit dem Faktor ist der Höhenfaktor logisch immer 1
        'Also speichern wir lediglich den Breitenfaktor
        frm_main.var_Tonart.Verhältnis = Faktor
        '-----------------------------------------------------
        'IN KLARTEXT ÜBERSETZEN:
        Dim msr As System.IO.StreamReader = System.IO.File.OpenText(Pfad_Programm & "data\xml\" & Aufgabenname)
        'Durch OpenText öffnen wir einen StreamReader (StreamWriter: Daten in die Datei schreiben; StreamReader: Aus Datei auslesen)
        'Bei .OpenText() wird nur lesend auf die Datei zugegriffen
        Dim Tongeschlecht As Integer = CInt(Val(msr.ReadLine))
        ' First line is the mode (0 major, anything else minor), second the key as -7 to 7; Val
        ' yields 0 for text not starting with a number.
        Dim Tonart_i As Integer = CInt(Val(msr.ReadLine))
        msr.Close()

        Dim Tonart_s As String = Get_Tonart(Tongeschlecht, Tonart_i)
        frm_main.var_Tonart.Lösung = Tonart_s
        '----------------------------------------------------

        'Prüfung freigeben
        frm_main.btn_tonart_überprüfen.Enabled = True

        'Aufgabenstellung festlegen: 
        frm_main.Aktuelle_AufgabenNr = 16
        Me.Close()
    End Sub

    ''' <summary>
    ''' Negative values count flats and positive values count sharps; values outside -7 to 7 return
    ''' an empty string.
    ''' </summary>
    Private Function Get_Tonart(ByVal Tongeschlecht As Integer, ByVal Tonart_i As Integer) As String
        'Diese Funktion tut lediglich: den Int-Wert von Tonart in einen within-list-string umwandeln
        Dim Tonart_s As String = ""
        If Tongeschlecht = 0 Then
            '0=Dur; 1=Moll
            'Namen festlegen
            If Tonart_i = -7 Then Tonart_s = "Ces-Dur"
            If Tonart_i = -6 Then Tonart_s = "Ges-Dur"
            If Tonart_i = -5 Then Tonart_s = "Des-Dur"
            If Tonart_i = -4 Then Tonart_s = "As-Dur"
            If Tonart_i = -3 Then Tonart_s = "Es-Dur"
            If Tonart_i = -2 Then Tonart_s = "B-Dur"
            If Tonart_i = -1 Then Tonart_s = "F-Dur"
            If Tonart_i = 0 Then Tonart_s = "C-Dur"
            If Tonart_i = 1 Then Tonart_s = "G-Dur"
            If Tonart_i = 2 Then Tonart_s = "D-Dur"
            If Tonart_i = 3 Then Tonart_s = "A-Dur"
            If Tonart_i = 4 Then Tonart_s = "E-Dur"
            If Tonart_i = 5 Then Tonart_s = "H-Dur"
            If Tonart_i = 6 Then Tonart_s = "Fis-Dur"
            If Tonart_i = 7 Then Tonart_s = "Cis-Dur"
        Else
            'Namen festlegen
            If Tonart_i = -7 Then Tonart_s = "as-Moll"
            If Tonart_i = -6 Then Tonart_s = "es-Moll"
            If Tonart_i = -5 Then Tonart_s = "b-Moll"
            If Tonart_i = -4 Then Tonart_s = "f-Moll"
            If Tonart_i = -3 Then Tonart_s = "c-Moll"
            If Tonart_i = -2 Then Tonart_s = "g-Moll"
            If Tonart_i = -1 Then Tonart_s = "d-Moll"
            If Tonart_i = 0 Then Tonart_s = "a-Moll"
            If Tonart_i = 1 Then Tonart_s = "e-Moll"
            If Tonart_i = 2 Then Tonart_s = "h-Moll"
            If Tonart_i = 3 Then Tonart_s = "fis-Moll"
            If Tonart_i = 4 Then Tonart_s = "cis-Moll"
            If Tonart_i = 5 Then Tonart_s = "gis-Moll"
            If Tonart_i = 6 Then Tonart_s = "dis-Moll"
            If Tonart_i = 7 Then Tonart_s = "ais-Moll"
        End If
        Return Tonart_s
    End Function

End Class
