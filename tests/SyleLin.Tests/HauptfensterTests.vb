Imports System.IO

''' <summary>
''' The main window as issue 3 asks: its menu handlers, language switch, user settings, licence
''' check in the demo build, Generalbass view and its reset, help, start-up and closing.
''' </summary>
Public Class HauptfensterTests
    <Fact>
    Public Sub Menüeintrag_Intervalldiktat_öffnet_frm_intervalle_modal()
        Umgebung.Vorbereiten("anna")
        Dim Haupt = Umgebung.Hauptfenster
        Dim Dialoge = Umgebung.Mit_Dialogen(Sub() Umgebung.Aufrufen(Haupt, "IntervalleToolStripMenuItem_Click", Haupt.IntervalleToolStripMenuItem, EventArgs.Empty))
        Assert.Single(Dialoge)
        Assert.IsType(Of frm_intervalle)(Dialoge(0))
    End Sub

    <Fact>
    Public Sub Sprachwahl_beschriftet_Hauptfenster_neu_und_speichert_sie()
        Umgebung.Vorbereiten("anna")
        ' frm_welcome writes the shared settings file before any language is stored.
        File.WriteAllText(md_xml.Pfad_Benutzer & "common.xml", "<settings>" & vbCrLf)
        Dim Haupt = Umgebung.Hauptfenster
        Try
            Umgebung.Aufrufen(Haupt, "EnglishToolStripMenuItem_Click", Haupt.EnglishToolStripMenuItem, EventArgs.Empty)
            Assert.Equal("Exit", Haupt.BeendenToolStripMenuItem.Text)
            Assert.Equal("Signed in as: anna", Haupt.lbl_status.Text)
            Assert.Equal("1", md_xml.Get_Setting(50, "lang"))
            Assert.True(Haupt.EnglishToolStripMenuItem.Checked)
            Assert.False(Haupt.DeutschToolStripMenuItem.Checked)

            Umgebung.Aufrufen(Haupt, "DeutschToolStripMenuItem_Click", Haupt.DeutschToolStripMenuItem, EventArgs.Empty)
            Assert.Equal("Beenden", Haupt.BeendenToolStripMenuItem.Text)
            Assert.Equal("Angemeldet als: anna", Haupt.lbl_status.Text)
            Assert.Equal("0", md_xml.Get_Setting(50, "lang"))
            Assert.True(Haupt.DeutschToolStripMenuItem.Checked)
            Assert.False(Haupt.EnglishToolStripMenuItem.Checked)
        Finally
            md_language.SpracheÄndern(0)
        End Try
    End Sub

    <Fact>
    Public Sub Benutzereinstellungen_zeigen_Benutzer_und_setzen_Daten_zurück()
        Umgebung.Vorbereiten("anna")
        Dim Dateien = Function(Endung As String) md_xml.Pfad_Benutzer & "anna" & Endung
        Dim Dialog As New frm_benutzereinstellungen
        Dialog.Show()
        Assert.Equal("Benutzereinstellungen", Dialog.Text)
        Assert.Equal("Aktueller Benutzer:", Dialog.lbl_benutzer.Text)
        Assert.Equal("anna", Dialog.lbl_benutzername.Text)
        Dialog.Close()

        md_xml.Add_Ergebnisse_History(0, 75)
        md_xml.Put_Setting(1, "tempo", "120")
        File.AppendAllText(Dateien("_exc.xml"), "0_1.xml" & vbCrLf)
        Assert.Equal(4, File.ReadAllLines(Dateien("_res.xml")).Length)
        Assert.Equal("120", md_xml.Get_Setting(1, "tempo"))

        ' What btn_statistiken, btn_erledigt and btn_einstellungen do before their message.
        md_xml.Benutzerdaten_Löschen(2, Umgebung.Hauptfenster.Benutzername)
        md_xml.Benutzerdaten_Löschen(1, Umgebung.Hauptfenster.Benutzername)
        md_xml.Benutzerdaten_Löschen(0, Umgebung.Hauptfenster.Benutzername)
        Assert.Equal({"#### Results ####", "#### Results ####"}, File.ReadAllLines(Dateien("_res.xml")))
        Assert.Equal({"#### Already worked exercises ####"}, File.ReadAllLines(Dateien("_exc.xml")))
        Assert.Equal("fehler", md_xml.Get_Setting(1, "tempo"))

        ' What btn_konto does once confirmed: the account is gone from the log-in list.
        md_xml.Benutzer_Löschen(Umgebung.Hauptfenster.Benutzername)
        Assert.False(File.Exists(Dateien(".xml")) OrElse File.Exists(Dateien("_exc.xml")) OrElse File.Exists(Dateien("_res.xml")))
        Dim Willkommen As New frm_welcome
        Willkommen.Load_Benutzer_Combo()
        Assert.Empty(Willkommen.cbo_anmeldename.Items)
    End Sub

    <Fact>
    Public Sub Seriennummer_Prüfen_markiert_Demoversion_ohne_Frage_und_Schlüssel()
        Umgebung.Vorbereiten("anna")
        Dim Haupt = Umgebung.Hauptfenster
        Dim Dialoge = Umgebung.Mit_Dialogen(Sub() Haupt.Seriennummer_Prüfen())
        Assert.Empty(Dialoge)
        Assert.True(md_xml.DEMOVERSION)
        Assert.Equal("SyleLin - Demoversion", Haupt.Text)
        ' Under Mono HKCU\Software\SyleLin is a folder under ~/.mono/registry; reading it through
        ' Registry would create that folder, so only the file system is looked at.
        Dim Registrierung = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mono", "registry")
        Assert.False(Directory.Exists(Registrierung) AndAlso Directory.GetDirectories(Registrierung, "*", SearchOption.AllDirectories).Any(Function(d) d.ToLower().Contains("sylelin")))
    End Sub

    <Fact>
    Public Sub Check_Serial_weist_fehlerhafte_Schlüssel_ab()
        ' Block count
        Assert.False(md_serial.Check_Serial(""))
        Assert.False(md_serial.Check_Serial("MSL10-1111-2222-3333"))
        Assert.False(md_serial.Check_Serial("MSL10-1111-2222-3333-4444-5555"))
        ' Block lengths
        Assert.False(md_serial.Check_Serial("MSL10-111-2222-3333-4444"))
        Assert.False(md_serial.Check_Serial("MSL10-1111-2222-3333-44444"))
        ' Prefix
        Assert.False(md_serial.Check_Serial("MSL11-1111-2222-3333-4444"))
        Assert.False(md_serial.Check_Serial("msl10-1111-2222-3333-4444"))
        ' Digit sums: first block, then second with the first right, then third with both right
        Assert.False(md_serial.Check_Serial("MSL10-1111-2222-3333-4444"))
        Assert.False(md_serial.Check_Serial("MSL10-4441-1111-3333-4444"))
        Assert.False(md_serial.Check_Serial("MSL10-4441-9970-3333-4444"))
    End Sub

    <Fact>
    Public Sub Generalbass_wird_gezeigt_und_von_Restore_Panel_Locations_weggenommen()
        Umgebung.Vorbereiten("anna")
        Dim Haupt = Umgebung.Hauptfenster
        Dim Generalbass = Function() Haupt.Controls.Contains(DirectCast(Umgebung.Feld(GetType(md_generalbass), "TonsatzControl"), Control))
        Haupt.Show()
        Try
            Umgebung.Aufrufen(Haupt, "GeneralbassToolStripMenuItem_Click", Haupt.GeneralbassToolStripMenuItem, EventArgs.Empty)
            Assert.True(Haupt.pnl_gb_header.Visible)
            Assert.Equal(Haupt.pnl_ts_header.Location.Y, Haupt.pnl_gb_header.Location.Y)
            Assert.True(Generalbass())

            md_main.Restore_Panel_Locations()
            Assert.False(Haupt.pnl_gb_header.Visible)
            Assert.False(Generalbass())
        Finally
            Haupt.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub Tonartwahl_bietet_jede_Lösung_von_frm_tonarten()
        Dim Tonarten As New frm_tonarten
        Dim Wahl = Umgebung.Hauptfenster.cbo_tonart.Items.Cast(Of String)().ToList()
        For Tongeschlecht As Integer = 0 To 1
            For Tonart As Integer = -7 To 7
                Assert.Contains(CStr(Umgebung.Aufrufen(Tonarten, "Get_Tonart", Tongeschlecht, Tonart)), Wahl)
            Next
        Next
        Tonarten.Dispose()
    End Sub

    <Fact>
    Public Sub Hauptfenster_lädt_zeigt_Hilfe_und_Info_und_Beenden_schließt_alle_Fenster()
        ' A fresh main window, as at start, so that its Load runs here.
        MyProject.Forms.frm_main = Nothing
        Umgebung.Vorbereiten("anna")
        Dim Haupt = Umgebung.Hauptfenster
        Haupt.pnl_toolbar.Visible = True
        Haupt.Show()
        Assert.Equal("Angemeldet als: anna", Haupt.lbl_status.Text)
        Assert.False(Haupt.pnl_toolbar.Visible)

        Umgebung.Aufrufen(Haupt, "HilfeAnzeigenToolStripMenuItem_Click", Haupt.HilfeAnzeigenToolStripMenuItem, EventArgs.Empty)
        Dim Hilfe = Application.OpenForms.OfType(Of frm_hilfe)().Single()
        Assert.Equal("Hilfe", Hilfe.Text)

        ' Info shows the program's maker and copyright, as the welcome window does (here the test
        ' runner is the entry assembly, so its attributes are read from the program's).
        Dim Programm = New ApplicationServices.AssemblyInfo(GetType(frm_info).Assembly)
        Assert.Equal("Belmemex Software|Copyright 2011 by Belmemex Software", Programm.CompanyName & "|" & Programm.Copyright)
        ' A hidden form left open, as Mono's print preview leaves its status form, ends with it.
        Dim Verborgen As New Form
        Verborgen.Show()
        Verborgen.Hide()

        ' What plays is stopped on closing: the player reports a stop, never an end of play.
        Dim Zustände As New List(Of Integer)
        AddHandler Haupt.MediaPlayer.PlayStateChange, Sub(s, e) Zustände.Add(e.newState)
        Haupt.MediaPlayer.currentPlaylist.appendItem(Haupt.MediaPlayer.newMedia("x.wav"))
        Haupt.MediaPlayer.Ctlcontrols.play()
        Dim Geschlossen As Boolean = False
        AddHandler Haupt.FormClosing, Sub(s, e) Geschlossen = True

        Umgebung.Aufrufen(Haupt, "BeendenToolStripMenuItem_Click", Haupt.BeendenToolStripMenuItem, EventArgs.Empty)
        Umgebung.Warten(Function() False, 200)
        Assert.True(Geschlossen)
        Assert.True(Haupt.IsDisposed)
        Assert.True(Hilfe.IsDisposed)
        Assert.True(Verborgen.IsDisposed)
        Assert.Equal({3, 1}, Zustände)
        Assert.False(Object.ReferenceEquals(Haupt, Umgebung.Hauptfenster))
    End Sub
End Class
