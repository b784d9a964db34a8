Imports System.IO

Public Class StartTests
    <Fact>
    Public Sub Neuer_Benutzer_wird_ohne_Pfad_angeboten_und_doppelt_abgewiesen()
        ' Preparing with "otto" is what puts that name into the list checked below.
        Umgebung.Vorbereiten("otto")
        Assert.False(md_xml.Create_New_User("berta"))
        Dim Willkommen As New frm_welcome
        Willkommen.Load_Benutzer_Combo()
        Dim Namen = Willkommen.cbo_anmeldename.Items.Cast(Of String)().ToList()
        Assert.Contains("berta", Namen)
        Assert.Contains("otto", Namen)
        ' Exactly two names: the prepared user and the one just created.
        Assert.Equal(2, Namen.Count)
        Assert.True(md_xml.Create_New_User("berta"))
    End Sub

    <Fact>
    Public Sub Anmeldung_zeigt_Hauptfenster_mit_Status_und_Demohinweis()
        Umgebung.Vorbereiten("anna")
        Dim Willkommen As New frm_welcome
        Dim Dialoge = Umgebung.Mit_Dialogen(Sub()
                                                Willkommen.Show()
                                                Willkommen.cbo_anmeldename.SelectedItem = "anna"
                                                Umgebung.Aufrufen(Willkommen, "Button1_Click", Willkommen, EventArgs.Empty)
                                            End Sub)
        Dim Haupt = Umgebung.Hauptfenster
        Assert.True(Haupt.Visible)
        Assert.Equal("Angemeldet als: anna", Haupt.lbl_status.Text)
        ' The demo flag is set, which is also why the window title contains "Demoversion".
        Assert.True(md_xml.DEMOVERSION)
        Assert.Contains("Demoversion", Haupt.Text)
        Assert.Contains(Dialoge, Function(f) TypeOf f Is frm_demo)
        Haupt.Hide()
    End Sub
End Class
