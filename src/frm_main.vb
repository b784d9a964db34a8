Imports Microsoft.Win32

Public Class frm_main
#Region "Einstellungen der Übungen"
    ' Each settings form fills one of these before it calls its module's Vorbereiten routine.
    Public Structure Intervalle_Einstellungen
        Dim Anzahl As Integer
        Dim Art As Integer
        ''' <summary>
        ''' A Collection is a reference type, so copying the structure shares this list rather than
        ''' duplicating it.
        ''' </summary>
        Dim Auswahl As Collection
        Dim Pause As Integer
        Dim Richtung As Integer
        Dim Spielmodus As Integer
        Dim midi_höchster_ton As Integer
        Dim midi_tiefster_ton As Integer
    End Structure
    Public Structure Akkorde_Einstellungen
        Dim Anordnung As Integer
        Dim Anzahl As Integer
        Dim Auswahl As Collection
        Dim Pause As Integer
        Dim Spielmodus As Integer
        ''' <summary>
        ''' These are Byte here, unlike the Integer pair in Intervalle_Einstellungen, so only 0 to
        ''' 255 can be assigned without an overflow.
        ''' </summary>
        Dim midi_höchster_ton As Byte
        Dim midi_tiefster_ton As Byte
    End Structure
    ''' <summary>
    ''' Used for both var_Akk_Ablesen and var_Akk_Aufschreiben, so both exercises read the same
    ''' three fields.
    ''' </summary>
    Public Structure Ablesen_Einstellungen
        Dim Anordnung As Integer
        Dim Anzahl As Integer
        Dim Auswahl As Collection
    End Structure
    ''' <summary>
    ''' Shared by var_Int_Ablesen and var_Int_Aufschreiben.
    ''' </summary>
    Public Structure Intervalle_Ablesen_Einstellungen
        Dim Anzahl As Integer
        Dim Art As Integer
        Dim Auswahl As Collection
    End Structure
    ''' <summary>
    ''' One layout serves var_Funktionen and its two written variants var_Fkt_Ablesen and
    ''' var_Fkt_Aufschreiben.
    ''' </summary>
    Public Structure Funktionen_Einstellungen
        Dim Anordnung As Integer
        Dim Anzahl As Integer
        Dim Pause As Integer
        Dim Schwierigkeit As Integer
        Dim Tongeschlecht As Integer
    End Structure
    Public Structure Hörbeispiele_Einstellungen
        Dim Anzahl As Integer
        Dim Pause As Integer
    End Structure
    Public Structure Kadenz_Einstellungen
        Dim Geschlecht As Integer
        Dim Umfang As Integer
        Dim VZ_Maximum As Integer
    End Structure
    ''' <summary>
    ''' Melody and rhythm dictation (var_Melodie, var_Rhythmus) share this layout; Sprünge, Taktart
    ''' and Tempo are kept as strings, not numbers.
    ''' </summary>
    Public Structure Diktat_Einstellungen
        Dim Pause As Integer
        Dim Reihenfolge As Collection
        Dim Schwierigkeitsgrad As Integer
        Dim Sprünge As String
        Dim Taktart As String
        Dim Tempo As String
        Dim Tonalität As Integer
        Dim Vorzählen As Boolean
    End Structure
    Public Structure Noten_Einstellungen
        Dim Anzahl As Integer
        Dim Schlüssel As Integer
    End Structure
    Public Structure Skalen_Einstellungen
        Dim Gewählte_Skala As String
        Dim Schwierigkeit As Integer
    End Structure
    ''' <summary>
    ''' Lösung is the text that btn_tonart_überprüfen compares with the item chosen in cbo_tonart.
    ''' </summary>
    Public Structure Tonart_Einstellungen
        Dim Bild As Bitmap
        Dim Lösung As String
        Dim NotenTyp As Integer
        Dim Verhältnis As Double
    End Structure
    Public Structure Tonsatz_Einstellungen
        Dim Datei As String
        Dim Schwierigkeitsgrad As Integer
    End Structure
    Public Structure Transponieren_Einstellungen
        Dim Ausgangstonart As Integer
        Dim Vorzeichen_Manuell As Boolean
        Dim Zieltonart As Integer
    End Structure
    Public Structure Instrumente_Einstellungen
        Dim Ausgangsinstrument As String
        Dim Vorzeichen_Manuell As Boolean
        Dim Zielinstrument As String
    End Structure

    ''' <summary>
    ''' These are public fields holding structures. A copy taken into a local changes nothing here,
    ''' so a caller must assign to these fields directly or write the copy back.
    ''' </summary>
    Public var_Intervalle As Intervalle_Einstellungen
    Public var_Akkorde As Akkorde_Einstellungen
    Public var_Akk_Ablesen As Ablesen_Einstellungen
    Public var_Akk_Aufschreiben As Ablesen_Einstellungen
    Public var_Int_Ablesen As Intervalle_Ablesen_Einstellungen
    Public var_Int_Aufschreiben As Intervalle_Ablesen_Einstellungen
    Public var_Funktionen As Funktionen_Einstellungen
    Public var_Fkt_Ablesen As Funktionen_Einstellungen
    Public var_Fkt_Aufschreiben As Funktionen_Einstellungen
    Public var_Hörbeispiele As Hörbeispiele_Einstellungen
    Public var_Kadenz As Kadenz_Einstellungen
    Public var_Melodie As Diktat_Einstellungen
    Public var_Rhythmus As Diktat_Einstellungen
    Public var_Noten_Ablesen As Noten_Einstellungen
    Public var_Skalen As Skalen_Einstellungen
    Public var_Tonart As Tonart_Einstellungen
    Public var_Tonsatz As Tonsatz_Einstellungen
    Public var_Transponieren As Transponieren_Einstellungen
    Public var_Transponierende_Instrumente As Instrumente_Einstellungen
#End Region

    ''' <summary>
    ''' Stays empty until it is set from outside this file; the status bar text is built from it at
    ''' Load.
    ''' </summary>
    Public Benutzername As String = ""
    ''' <summary>
    ''' The task type the toolbar and the player's end of play act on: 0 intervals, 1 functions,
    ''' 3 chords, 4 melody, 16 keys, 18 listening examples, 19 rhythm.
    ''' </summary>
    Public Aktuelle_AufgabenNr As Integer = -1

    ''' <summary>
    ''' The demo build marks the window and asks for nothing. A full build reads the key that
    ''' frm_cdkey stores; a missing key is an installation fault, an invalid one is asked again.
    ''' </summary>
    Public Sub Seriennummer_Prüfen()
        If DEMOVERSION = True Then
            Me.Text = "SyleLin - " & Übersetzen(545)
            Exit Sub
        End If
        ' The key is opened read-only. A missing key gives Nothing, and so does a missing Serial
        ' value, and both end in the error dialog below.
        Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\SyleLin", False)
        Dim Serial As Object = Nothing
        If Not IsNothing(regKey) Then Serial = regKey.GetValue("Serial")
        If IsNothing(Serial) Then
            frm_fehler.Load_Fehlermeldung(Übersetzen(542), Übersetzen(543))
            frm_fehler.ShowDialog()
        ElseIf Check_Serial(Serial.ToString) = False Then
            MsgBox(Übersetzen(544), MsgBoxStyle.Exclamation)
            frm_cdkey.ShowDialog()
        End If
    End Sub

    Private Sub frm_main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' md_h1 is initialised before anything else and is released in FormClosing as the last
        ' step there.
        md_h1.Initialisieren()
        Restore_Panel_Locations()
        ' Built once here from text 546 and the user name at that moment.
        lbl_status.Text = Übersetzen(546) & Benutzername
    End Sub

    Private Sub frm_main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Both playbacks are stopped first, then md_h1 is released, the reverse of Load's order.
        MediaPlayer.Ctlcontrols.stop()
        Sounddatei_Anhalten()
        md_h1.Deinitialisieren()
    End Sub

    Private Sub frm_main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing this window ends the program, which ends only after all forms close: the windows
        ' it does not own (the help window, the hidden status form that Mono's print preview keeps
        ' open) are closed too.
        For Each Fenster As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            ' The loop runs over a copy made by ToArray, because each Close removes a form from
            ' Application.OpenForms and enumerating the live collection would then fail. The main
            ' form is skipped since it is already closing.
            If Fenster IsNot Me Then Fenster.Close()
        Next
    End Sub

#Region "Menü"
    Private Sub EinstellungenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EinstellungenToolStripMenuItem.Click
        ' Shown modally, so the main window waits until it closes; after an account deletion that
        ' form ends the program itself.
        frm_benutzereinstellungen.ShowDialog()
    End Sub

    Private Sub StatistikToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatistikToolStripMenuItem.Click
        ' Panels are put back to their saved places before a view that lives in the main window
        ' opens. Generalbass and closing the statistics do the same.
        Restore_Panel_Locations()
        statistik_aktivieren()
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        ' Close, unlike End, raises FormClosing and FormClosed, so the players are stopped and the
        ' other windows are closed.
        Me.Close()
    End Sub

    Private Sub DeutschToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeutschToolStripMenuItem.Click
        ' The Deutsch item passes 0 and English passes 1; Sprache_Wählen ticks the matching item.
        Sprache_Wählen(0)
    End Sub

    Private Sub EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
        Sprache_Wählen(1)
    End Sub

    ''' <summary>
    ''' Stores the choice as frm_sprache does and relabels the window.
    ''' </summary>
    Private Sub Sprache_Wählen(ByVal Sprache As Integer)
        ' The choice is written under setting 50 with key lang as text before the language
        ' changes. The check marks below then tick only the item for 0 or 1, and any other value
        ' leaves both unticked.
        Put_Setting(50, "lang", Sprache.ToString)
        SpracheÄndern(Sprache)
        DeutschToolStripMenuItem.Checked = (Sprache = 0)
        EnglishToolStripMenuItem.Checked = (Sprache = 1)
    End Sub

    Private Sub IntervalleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntervalleToolStripMenuItem.Click
        ' This uses the default form instance, which ShowDialog hides rather than disposes on
        ' close, so the choices made there stay for the next opening. The other exercise items
        ' below open their forms the same way.
        frm_intervalle.ShowDialog()
    End Sub

    Private Sub AkkordeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AkkordeToolStripMenuItem.Click
        frm_akkorde.ShowDialog()
    End Sub

    Private Sub RhythmusdiktatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RhythmusdiktatToolStripMenuItem.Click
        frm_rhythmus.ShowDialog()
    End Sub

    Private Sub MelodiediktatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MelodiediktatToolStripMenuItem.Click
        frm_melodie.ShowDialog()
    End Sub

    Private Sub HörbeispieleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HörbeispieleToolStripMenuItem.Click
        frm_hörbeispiele.ShowDialog()
    End Sub

    Private Sub FunktionenHörenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FunktionenHörenToolStripMenuItem.Click
        frm_funktionen.ShowDialog()
    End Sub

    Private Sub ErkennenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErkennenToolStripMenuItem.Click
        frm_funktionen_ablesen.ShowDialog()
    End Sub

    Private Sub AufschreibenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AufschreibenToolStripMenuItem.Click
        frm_funktionen_aufschreiben.ShowDialog()
    End Sub

    Private Sub ÜbenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÜbenToolStripMenuItem.Click
        frm_tonsatz.ShowDialog()
    End Sub

    Private Sub EigeneAufgabeErstellenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EigeneAufgabeErstellenToolStripMenuItem.Click
        frm_tonsatzeditor.ShowDialog()
    End Sub

    Private Sub AblesenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AblesenToolStripMenuItem.Click
        frm_int_ablesen.ShowDialog()
    End Sub

    Private Sub AufschreibenToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AufschreibenToolStripMenuItem1.Click
        frm_int_aufschreiben.ShowDialog()
    End Sub

    Private Sub AblesenToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AblesenToolStripMenuItem1.Click
        frm_akkorde_ablesen.ShowDialog()
    End Sub

    Private Sub AufschreibenToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AufschreibenToolStripMenuItem2.Click
        frm_akk_aufschreiben.ShowDialog()
    End Sub

    Private Sub TransponierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransponierenToolStripMenuItem.Click
        frm_transponieren.ShowDialog()
    End Sub

    Private Sub TransponierendeInstrumenteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransponierendeInstrumenteToolStripMenuItem.Click
        frm_transponierende_instrumente.ShowDialog()
    End Sub

    Private Sub GeneralbassToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneralbassToolStripMenuItem.Click
        Restore_Panel_Locations()
        ' Generalbass opens no settings form; it is prepared straight into the main window.
        Generalbass_Vorbereiten()
    End Sub

    Private Sub NotenAblesenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotenAblesenToolStripMenuItem.Click
        frm_noten_lesen.ShowDialog()
    End Sub

    Private Sub NotenAufschreibenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotenAufschreibenToolStripMenuItem.Click
        frm_noten_aufschreiben.ShowDialog()
    End Sub

    Private Sub KadenzenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KadenzenToolStripMenuItem.Click
        frm_kadenzen.ShowDialog()
    End Sub

    Private Sub DurMollToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DurMollToolStripMenuItem.Click
        frm_tonleitern_durmoll.ShowDialog()
    End Sub

    Private Sub KirchentonartenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KirchentonartenToolStripMenuItem.Click
        frm_tonleitern_kirchen.ShowDialog()
    End Sub

    Private Sub SpezielleTonleiternToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpezielleTonleiternToolStripMenuItem.Click
        frm_andere_tonleitern.ShowDialog()
    End Sub

    Private Sub TonartenAblesenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TonartenAblesenToolStripMenuItem.Click
        frm_tonarten.ShowDialog()
    End Sub

    Private Sub NotenpapierToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotenpapierToolStripMenuItem.Click
        ' No print form opens without a printer; text 525 is shown instead, as for the two print
        ' buttons of the toolbar.
        If Drucker_Installiert() = True Then
            frm_druck_notenpapier.ShowDialog()
        Else
            MsgBox(Übersetzen(525), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub HilfeAnzeigenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HilfeAnzeigenToolStripMenuItem.Click, btn_Hilfe.Click
        ' The help window is modeless, so it stays open beside the exercises. The handler also
        ' answers btn_Hilfe, and the page is the help path plus text 536, so it follows the
        ' language.
        frm_hilfe.Show()
        frm_hilfe.WebBrowser1.Navigate(Pfad_HELP & Übersetzen(536))
    End Sub

    Private Sub InfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem.Click
        frm_info.ShowDialog()
    End Sub
#End Region

#Region "Symbolleisten"
    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        ' Start turns itself off and Check on, so a run cannot be started twice before it is
        ' checked.
        btn_starten.Enabled = False
        btn_überprüfen.Enabled = True
        ' Only tasks 0, 1, 3 and 18 have a start. For any other number the buttons still switch,
        ' but nothing runs.
        Select Case Aktuelle_AufgabenNr
            Case 0 : md_intervalle.Starten()
            Case 1 : fkt_starten()
            Case 3 : Akk_Starten()
            Case 18 : Hörbeispiele_Starten()
        End Select
    End Sub

    Private Sub btn_überprüfen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_überprüfen.Click
        ' Disabled first: a check the user cancels enables it again.
        btn_überprüfen.Enabled = False
        ' These are the same four tasks as for Start. For any other task number the button just
        ' stays disabled.
        Select Case Aktuelle_AufgabenNr
            Case 0 : md_intervalle.Stoppen()
            Case 1 : Fkt_Überprüfen()
            Case 3 : Akk_Überprüfen()
            Case 18 : Hörbeispiele_Überprüfen()
        End Select
    End Sub

    Private Sub btn_drucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_drucken.Click
        If Drucker_Installiert() = True Then
            md_print.Drucken()
        Else
            MsgBox(Übersetzen(525), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub btn_tonart_überprüfen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_tonart_überprüfen.Click
        ' Without a choice, nothing is checked and nothing is shown.
        If cbo_tonart.SelectedItem Is Nothing Then Exit Sub
        ' The chosen item's text must equal var_Tonart.Lösung. If Lösung is "G" and "G" is chosen,
        ' text 237 appears; any other choice shows text 455 followed by the answer.
        If CStr(cbo_tonart.SelectedItem) = var_Tonart.Lösung Then
            MsgBox(Übersetzen(237), MsgBoxStyle.Information)
        Else
            MsgBox(Übersetzen(455) & ": " & var_Tonart.Lösung, MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub btn_statistik_einstellungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_statistik_einstellungen.Click
        frm_statistik_einstellungen.ShowDialog()
    End Sub

    Private Sub btn_statistik_drucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_statistik_drucken.Click
        If Drucker_Installiert() = True Then
            Statistik_Drucken()
        Else
            MsgBox(Übersetzen(525), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub btn_statistik_schließen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_statistik_schließen.Click
        ' Closing the statistics view only moves the panels back; no other state is reset here.
        Restore_Panel_Locations()
    End Sub
#End Region

    ''' <summary>
    ''' The dictations and listening examples go on only once their file has played to the end
    ''' (state 8).
    ''' </summary>
    Private Sub MediaPlayer_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles MediaPlayer.PlayStateChange
        ' The Media Player reports 8 when a file has played to the end. Other states, such as 3
        ' (playing) or 1 (stopped), are ignored, so stopping early does not continue the exercise.
        If e.newState <> 8 Then Exit Sub
        ' Task 18 also has a start and a check on the toolbar; in this form, tasks 4 and 19 are
        ' reached only here.
        Select Case Aktuelle_AufgabenNr
            Case 4 : melodie_fortsetzen()
            Case 18 : HörbeispielFortsetzen()
            Case 19 : rhythmus_fortsetzen()
        End Select
    End Sub
End Class
