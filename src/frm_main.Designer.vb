<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mnu_main = New System.Windows.Forms.MenuStrip
        Me.ProgrammToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EinstellungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatistikToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.SpracheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeutschToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AlleÜbungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IntervalleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AkkordeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RhythmusdiktatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MelodiediktatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.HörbeispieleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FunktionenHörenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WeitereÜbungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FunktionenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ErkennenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AufschreibenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TonsatzToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ÜbenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EigeneAufgabeErstellenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IntervalleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AblesenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AufschreibenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AkkordeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AblesenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AufschreibenToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.TransponierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TransponierendeInstrumenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GeneralbassToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BasiswissenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TonbenennungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotenAblesenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotenAufschreibenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KadenzenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TonleiternToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DurMollToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KirchentonartenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SpezielleTonleiternToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TonartenAblesenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotenpapierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HilfeAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lbl_status = New System.Windows.Forms.ToolStripStatusLabel
        Me.pnl_toolbar = New System.Windows.Forms.Panel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_starten = New System.Windows.Forms.ToolStripButton
        Me.btn_überprüfen = New System.Windows.Forms.ToolStripButton
        Me.btn_drucken = New System.Windows.Forms.ToolStripButton
        Me.btn_Hilfe = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.pnl_int_header = New System.Windows.Forms.Panel
        Me.Label19 = New System.Windows.Forms.Label
        Me.grd_int_anzeige = New System.Windows.Forms.DataGridView
        Me.bar_int_verbleibende_zeit = New System.Windows.Forms.ProgressBar
        Me.pnl_akk_header = New System.Windows.Forms.Panel
        Me.Label31 = New System.Windows.Forms.Label
        Me.grd_akk_anzeige = New System.Windows.Forms.DataGridView
        Me.bar_akk_zeit = New System.Windows.Forms.ProgressBar
        Me.pnl_fkt_header = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.grd_fkt_anzeige = New System.Windows.Forms.DataGridView
        Me.bar_fkt = New System.Windows.Forms.ProgressBar
        Me.pnl_mel_header = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.grd_mel_anzeige = New System.Windows.Forms.DataGridView
        Me.bar_mel_zeit = New System.Windows.Forms.ProgressBar
        Me.pnl_rhythmus_header = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.grd_rhy_anzeige = New System.Windows.Forms.DataGridView
        Me.bar_rhy = New System.Windows.Forms.ProgressBar
        Me.pnl_ts_header = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnl_gb_header = New System.Windows.Forms.Panel
        Me.Label13 = New System.Windows.Forms.Label
        Me.pnl_fkt_ablesen_header = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnl_fkt_aufschreiben_header = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.pnl_int_ablesen_header = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.pnl_int_aufschreiben_header = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnl_akk_ablesen_header = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.pnl_akk_aufschreiben_header = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.pnl_kad_aufschreiben_header = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnl_skalen = New System.Windows.Forms.Panel
        Me.lbl_99 = New System.Windows.Forms.Label
        Me.pnl_noten_header = New System.Windows.Forms.Panel
        Me.lbl_noten = New System.Windows.Forms.Label
        Me.pnl_schlussbildungen_toolbar = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.pnl_int_eingabe = New System.Windows.Forms.Panel
        Me.pnl_akk_eingabe = New System.Windows.Forms.Panel
        Me.pnl_fkt_eingabe = New System.Windows.Forms.Panel
        Me.pnl_fkt_ablesen_eingabe = New System.Windows.Forms.Panel
        Me.pnl_fkt_aufschreiben_eingabe = New System.Windows.Forms.Panel
        Me.pnl_int_ablesen_eingabe = New System.Windows.Forms.Panel
        Me.pnl_int_aufschreiben_eingabe = New System.Windows.Forms.Panel
        Me.pnl_akk_ablesen_eingabe = New System.Windows.Forms.Panel
        Me.pnl_akk_aufschreiben_eingabe = New System.Windows.Forms.Panel
        Me.pnl_kad_aufschreiben_eingabe = New System.Windows.Forms.Panel
        Me.pnl_skalen_eingabe = New System.Windows.Forms.Panel
        Me.pnl_noten_eingabe = New System.Windows.Forms.Panel
        Me.pnl_schlussbildungen_anzeige = New System.Windows.Forms.Panel
        Me.pnl_schlussbildungen_eingabe = New System.Windows.Forms.Panel
        Me.pnl_hörbeispiele_header = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.grd_hörbeispiele = New System.Windows.Forms.DataGridView
        Me.lbl_hörbeispiele_vorspielung = New System.Windows.Forms.Label
        Me.lbl_hörbeispiele_verbleibende_zeit = New System.Windows.Forms.Label
        Me.pnl_hörbeispiele_eingabe = New System.Windows.Forms.Panel
        Me.lbl_hörbeispiele_aufgabe1 = New System.Windows.Forms.Label
        Me.txt_hörbeispiele_antwort1 = New System.Windows.Forms.TextBox
        Me.lbl_hörbeispiele_begründung1 = New System.Windows.Forms.Label
        Me.txt_hörbeispiele_begründung1 = New System.Windows.Forms.TextBox
        Me.lbl_hörbeispiele_auflösung_antwort1 = New System.Windows.Forms.Label
        Me.lbl_hörbeispiele_auflösung_begründung1 = New System.Windows.Forms.Label
        Me.lbl_hörbeispiele_aufgabe2 = New System.Windows.Forms.Label
        Me.txt_hörbeispiele_antwort2 = New System.Windows.Forms.TextBox
        Me.lbl_hörbeispiele_begründung2 = New System.Windows.Forms.Label
        Me.txt_hörbeispiele_begründung2 = New System.Windows.Forms.TextBox
        Me.lbl_hörbeispiele_auflösung_antwort2 = New System.Windows.Forms.Label
        Me.lbl_hörbeispiele_auflösung_begründung2 = New System.Windows.Forms.Label
        Me.pnl_tonart_toolbar = New System.Windows.Forms.Panel
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.cbo_tonart = New System.Windows.Forms.ToolStripComboBox
        Me.btn_tonart_überprüfen = New System.Windows.Forms.ToolStripButton
        Me.pnl_tonart = New System.Windows.Forms.Panel
        Me.img_noten = New System.Windows.Forms.PictureBox
        Me.tab_statistiken = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.strp_statistik = New System.Windows.Forms.ToolStrip
        Me.btn_statistik_einstellungen = New System.Windows.Forms.ToolStripButton
        Me.btn_statistik_drucken = New System.Windows.Forms.ToolStripButton
        Me.btn_statistik_schließen = New System.Windows.Forms.ToolStripButton
        Me.main_imagelist = New System.Windows.Forms.ImageList(Me.components)
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.MediaPlayer = New AxWMPLib.AxWindowsMediaPlayer
        Me.SuspendLayout()
        '
        'mnu_main
        '
        Me.mnu_main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgrammToolStripMenuItem, Me.AlleÜbungenToolStripMenuItem, Me.WeitereÜbungenToolStripMenuItem, Me.BasiswissenToolStripMenuItem, Me.DruckenToolStripMenuItem, Me.HilfeToolStripMenuItem})
        Me.mnu_main.Location = New System.Drawing.Point(0, 0)
        Me.mnu_main.Name = "mnu_main"
        Me.mnu_main.Size = New System.Drawing.Size(784, 24)
        '
        'ProgrammToolStripMenuItem
        '
        Me.ProgrammToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EinstellungenToolStripMenuItem, Me.StatistikToolStripMenuItem, Me.ToolStripMenuItem5, Me.SpracheToolStripMenuItem, Me.ToolStripMenuItem6, Me.BeendenToolStripMenuItem})
        Me.ProgrammToolStripMenuItem.Name = "ProgrammToolStripMenuItem"
        Me.ProgrammToolStripMenuItem.Text = "&Datei"
        '
        'EinstellungenToolStripMenuItem
        '
        Me.EinstellungenToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.gear
        Me.EinstellungenToolStripMenuItem.Name = "EinstellungenToolStripMenuItem"
        Me.EinstellungenToolStripMenuItem.Text = "Benutzereinstellungen"
        '
        'StatistikToolStripMenuItem
        '
        Me.StatistikToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_statistik
        Me.StatistikToolStripMenuItem.Name = "StatistikToolStripMenuItem"
        Me.StatistikToolStripMenuItem.Text = "Statistik"
        '
        'SpracheToolStripMenuItem
        '
        Me.SpracheToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeutschToolStripMenuItem, Me.EnglishToolStripMenuItem})
        Me.SpracheToolStripMenuItem.Name = "SpracheToolStripMenuItem"
        Me.SpracheToolStripMenuItem.Text = "Sprache"
        '
        'DeutschToolStripMenuItem
        '
        Me.DeutschToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.de
        Me.DeutschToolStripMenuItem.Name = "DeutschToolStripMenuItem"
        Me.DeutschToolStripMenuItem.Text = "Deutsch"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.us
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.door_open
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'AlleÜbungenToolStripMenuItem
        '
        Me.AlleÜbungenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IntervalleToolStripMenuItem, Me.AkkordeToolStripMenuItem, Me.RhythmusdiktatToolStripMenuItem, Me.MelodiediktatToolStripMenuItem, Me.ToolStripMenuItem4, Me.HörbeispieleToolStripMenuItem, Me.FunktionenHörenToolStripMenuItem})
        Me.AlleÜbungenToolStripMenuItem.Name = "AlleÜbungenToolStripMenuItem"
        Me.AlleÜbungenToolStripMenuItem.Text = "Hö&rübungen"
        '
        'IntervalleToolStripMenuItem
        '
        Me.IntervalleToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_intervall
        Me.IntervalleToolStripMenuItem.Name = "IntervalleToolStripMenuItem"
        Me.IntervalleToolStripMenuItem.Text = "Intervalldiktat..."
        '
        'AkkordeToolStripMenuItem
        '
        Me.AkkordeToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_akkorde
        Me.AkkordeToolStripMenuItem.Name = "AkkordeToolStripMenuItem"
        Me.AkkordeToolStripMenuItem.Text = "Akkorddiktat..."
        '
        'RhythmusdiktatToolStripMenuItem
        '
        Me.RhythmusdiktatToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_rhythmus
        Me.RhythmusdiktatToolStripMenuItem.Name = "RhythmusdiktatToolStripMenuItem"
        Me.RhythmusdiktatToolStripMenuItem.Text = "Rhythmusdiktat..."
        '
        'MelodiediktatToolStripMenuItem
        '
        Me.MelodiediktatToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_tonsatz
        Me.MelodiediktatToolStripMenuItem.Name = "MelodiediktatToolStripMenuItem"
        Me.MelodiediktatToolStripMenuItem.Text = "Melodiediktat..."
        '
        'HörbeispieleToolStripMenuItem
        '
        Me.HörbeispieleToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_hbeispiele
        Me.HörbeispieleToolStripMenuItem.Name = "HörbeispieleToolStripMenuItem"
        Me.HörbeispieleToolStripMenuItem.Text = "Hörbeispiele..."
        '
        'FunktionenHörenToolStripMenuItem
        '
        Me.FunktionenHörenToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_funktionen
        Me.FunktionenHörenToolStripMenuItem.Name = "FunktionenHörenToolStripMenuItem"
        Me.FunktionenHörenToolStripMenuItem.Text = "Funktionen hören..."
        '
        'WeitereÜbungenToolStripMenuItem
        '
        Me.WeitereÜbungenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FunktionenToolStripMenuItem, Me.TonsatzToolStripMenuItem1, Me.IntervalleToolStripMenuItem1, Me.AkkordeToolStripMenuItem1, Me.TransponierenToolStripMenuItem, Me.TransponierendeInstrumenteToolStripMenuItem, Me.GeneralbassToolStripMenuItem})
        Me.WeitereÜbungenToolStripMenuItem.Name = "WeitereÜbungenToolStripMenuItem"
        Me.WeitereÜbungenToolStripMenuItem.Text = "&Weitere Übungen"
        '
        'FunktionenToolStripMenuItem
        '
        Me.FunktionenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ErkennenToolStripMenuItem, Me.AufschreibenToolStripMenuItem})
        Me.FunktionenToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_funktionen
        Me.FunktionenToolStripMenuItem.Name = "FunktionenToolStripMenuItem"
        Me.FunktionenToolStripMenuItem.Text = "Funktionen"
        '
        'ErkennenToolStripMenuItem
        '
        Me.ErkennenToolStripMenuItem.Name = "ErkennenToolStripMenuItem"
        Me.ErkennenToolStripMenuItem.Text = "Ablesen..."
        '
        'AufschreibenToolStripMenuItem
        '
        Me.AufschreibenToolStripMenuItem.Name = "AufschreibenToolStripMenuItem"
        Me.AufschreibenToolStripMenuItem.Text = "Aufschreiben..."
        '
        'TonsatzToolStripMenuItem1
        '
        Me.TonsatzToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ÜbenToolStripMenuItem, Me.EigeneAufgabeErstellenToolStripMenuItem})
        Me.TonsatzToolStripMenuItem1.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_tonsatz
        Me.TonsatzToolStripMenuItem1.Name = "TonsatzToolStripMenuItem1"
        Me.TonsatzToolStripMenuItem1.Text = "Vierstimmiger Satz"
        '
        'ÜbenToolStripMenuItem
        '
        Me.ÜbenToolStripMenuItem.Name = "ÜbenToolStripMenuItem"
        Me.ÜbenToolStripMenuItem.Text = "Tonsatz lösen..."
        '
        'EigeneAufgabeErstellenToolStripMenuItem
        '
        Me.EigeneAufgabeErstellenToolStripMenuItem.Name = "EigeneAufgabeErstellenToolStripMenuItem"
        Me.EigeneAufgabeErstellenToolStripMenuItem.Text = "Tonsatz entwerfen..."
        '
        'IntervalleToolStripMenuItem1
        '
        Me.IntervalleToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AblesenToolStripMenuItem, Me.AufschreibenToolStripMenuItem1})
        Me.IntervalleToolStripMenuItem1.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_intervalle
        Me.IntervalleToolStripMenuItem1.Name = "IntervalleToolStripMenuItem1"
        Me.IntervalleToolStripMenuItem1.Text = "Intervalle"
        '
        'AblesenToolStripMenuItem
        '
        Me.AblesenToolStripMenuItem.Name = "AblesenToolStripMenuItem"
        Me.AblesenToolStripMenuItem.Text = "Ablesen..."
        '
        'AufschreibenToolStripMenuItem1
        '
        Me.AufschreibenToolStripMenuItem1.Name = "AufschreibenToolStripMenuItem1"
        Me.AufschreibenToolStripMenuItem1.Text = "Aufschreiben..."
        '
        'AkkordeToolStripMenuItem1
        '
        Me.AkkordeToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AblesenToolStripMenuItem1, Me.AufschreibenToolStripMenuItem2})
        Me.AkkordeToolStripMenuItem1.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_akkorde
        Me.AkkordeToolStripMenuItem1.Name = "AkkordeToolStripMenuItem1"
        Me.AkkordeToolStripMenuItem1.Text = "Akkorde"
        '
        'AblesenToolStripMenuItem1
        '
        Me.AblesenToolStripMenuItem1.Name = "AblesenToolStripMenuItem1"
        Me.AblesenToolStripMenuItem1.Text = "Ablesen..."
        '
        'AufschreibenToolStripMenuItem2
        '
        Me.AufschreibenToolStripMenuItem2.Name = "AufschreibenToolStripMenuItem2"
        Me.AufschreibenToolStripMenuItem2.Text = "Aufschreiben..."
        '
        'TransponierenToolStripMenuItem
        '
        Me.TransponierenToolStripMenuItem.Name = "TransponierenToolStripMenuItem"
        Me.TransponierenToolStripMenuItem.Text = "Transponieren"
        '
        'TransponierendeInstrumenteToolStripMenuItem
        '
        Me.TransponierendeInstrumenteToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.icon_mnu_ins
        Me.TransponierendeInstrumenteToolStripMenuItem.Name = "TransponierendeInstrumenteToolStripMenuItem"
        Me.TransponierendeInstrumenteToolStripMenuItem.Text = "Transponierende Instrumente"
        '
        'GeneralbassToolStripMenuItem
        '
        Me.GeneralbassToolStripMenuItem.Name = "GeneralbassToolStripMenuItem"
        Me.GeneralbassToolStripMenuItem.Text = "Generalbass"
        '
        'BasiswissenToolStripMenuItem
        '
        Me.BasiswissenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TonbenennungToolStripMenuItem, Me.KadenzenToolStripMenuItem, Me.TonleiternToolStripMenuItem, Me.TonartenAblesenToolStripMenuItem})
        Me.BasiswissenToolStripMenuItem.Name = "BasiswissenToolStripMenuItem"
        Me.BasiswissenToolStripMenuItem.Text = "&Basiswissen"
        '
        'TonbenennungToolStripMenuItem
        '
        Me.TonbenennungToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NotenAblesenToolStripMenuItem, Me.NotenAufschreibenToolStripMenuItem})
        Me.TonbenennungToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_tonbenennung
        Me.TonbenennungToolStripMenuItem.Name = "TonbenennungToolStripMenuItem"
        Me.TonbenennungToolStripMenuItem.Text = "Tonbenennung"
        '
        'NotenAblesenToolStripMenuItem
        '
        Me.NotenAblesenToolStripMenuItem.Name = "NotenAblesenToolStripMenuItem"
        Me.NotenAblesenToolStripMenuItem.Text = "Noten ablesen..."
        '
        'NotenAufschreibenToolStripMenuItem
        '
        Me.NotenAufschreibenToolStripMenuItem.Name = "NotenAufschreibenToolStripMenuItem"
        Me.NotenAufschreibenToolStripMenuItem.Text = "Noten aufschreiben..."
        '
        'KadenzenToolStripMenuItem
        '
        Me.KadenzenToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_kadenzen
        Me.KadenzenToolStripMenuItem.Name = "KadenzenToolStripMenuItem"
        Me.KadenzenToolStripMenuItem.Text = "Kadenzen"
        '
        'TonleiternToolStripMenuItem
        '
        Me.TonleiternToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DurMollToolStripMenuItem, Me.KirchentonartenToolStripMenuItem, Me.SpezielleTonleiternToolStripMenuItem})
        Me.TonleiternToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_tonleitern
        Me.TonleiternToolStripMenuItem.Name = "TonleiternToolStripMenuItem"
        Me.TonleiternToolStripMenuItem.Text = "Tonleitern"
        '
        'DurMollToolStripMenuItem
        '
        Me.DurMollToolStripMenuItem.Name = "DurMollToolStripMenuItem"
        Me.DurMollToolStripMenuItem.Text = "Dur/Moll"
        '
        'KirchentonartenToolStripMenuItem
        '
        Me.KirchentonartenToolStripMenuItem.Name = "KirchentonartenToolStripMenuItem"
        Me.KirchentonartenToolStripMenuItem.Text = "Kirchentonarten"
        '
        'SpezielleTonleiternToolStripMenuItem
        '
        Me.SpezielleTonleiternToolStripMenuItem.Name = "SpezielleTonleiternToolStripMenuItem"
        Me.SpezielleTonleiternToolStripMenuItem.Text = "Spezielle Tonleitern"
        '
        'TonartenAblesenToolStripMenuItem
        '
        Me.TonartenAblesenToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_tonarten
        Me.TonartenAblesenToolStripMenuItem.Name = "TonartenAblesenToolStripMenuItem"
        Me.TonartenAblesenToolStripMenuItem.Text = "Tonarten ablesen"
        '
        'DruckenToolStripMenuItem
        '
        Me.DruckenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NotenpapierToolStripMenuItem})
        Me.DruckenToolStripMenuItem.Name = "DruckenToolStripMenuItem"
        Me.DruckenToolStripMenuItem.Text = "Drucken"
        '
        'NotenpapierToolStripMenuItem
        '
        Me.NotenpapierToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.mnu_icon_notenpapier
        Me.NotenpapierToolStripMenuItem.Name = "NotenpapierToolStripMenuItem"
        Me.NotenpapierToolStripMenuItem.Text = "Notenpapier"
        '
        'HilfeToolStripMenuItem
        '
        Me.HilfeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HilfeAnzeigenToolStripMenuItem, Me.InfoToolStripMenuItem})
        Me.HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
        Me.HilfeToolStripMenuItem.Text = "Hilfe"
        '
        'HilfeAnzeigenToolStripMenuItem
        '
        Me.HilfeAnzeigenToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.question
        Me.HilfeAnzeigenToolStripMenuItem.Name = "HilfeAnzeigenToolStripMenuItem"
        Me.HilfeAnzeigenToolStripMenuItem.Text = "Hilfe anzeigen"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.Image = Global.SyleLin.My.Resources.Resources.information
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Text = "Info"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbl_status})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'lbl_status
        '
        Me.lbl_status.Name = "lbl_status"
        '
        'pnl_toolbar
        '
        Me.pnl_toolbar.Controls.Add(Me.ToolStrip1)
        Me.pnl_toolbar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_toolbar.Location = New System.Drawing.Point(1200, 194)
        Me.pnl_toolbar.Name = "pnl_toolbar"
        Me.pnl_toolbar.Size = New System.Drawing.Size(760, 39)
        Me.pnl_toolbar.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_starten, Me.btn_überprüfen, Me.ToolStripSeparator5, Me.btn_drucken, Me.btn_Hilfe})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'btn_starten
        '
        Me.btn_starten.Name = "btn_starten"
        Me.btn_starten.Text = "Starten"
        Me.btn_starten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'btn_überprüfen
        '
        Me.btn_überprüfen.Name = "btn_überprüfen"
        Me.btn_überprüfen.Text = "Überprüfen"
        Me.btn_überprüfen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'btn_drucken
        '
        Me.btn_drucken.Name = "btn_drucken"
        Me.btn_drucken.Text = "Drucken"
        Me.btn_drucken.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'btn_Hilfe
        '
        Me.btn_Hilfe.Name = "btn_Hilfe"
        Me.btn_Hilfe.Text = "Hilfe"
        Me.btn_Hilfe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_überprüfen.Enabled = False
        '
        'pnl_int_header
        '
        Me.pnl_int_header.Controls.Add(Me.Label19)
        Me.pnl_int_header.Controls.Add(Me.grd_int_anzeige)
        Me.pnl_int_header.Controls.Add(Me.bar_int_verbleibende_zeit)
        Me.pnl_int_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_int_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_int_header.Name = "pnl_int_header"
        Me.pnl_int_header.Size = New System.Drawing.Size(760, 157)
        Me.pnl_int_header.Visible = False
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label19.Location = New System.Drawing.Point(6, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(400, 22)
        Me.Label19.Text = "Intervalldiktat"
        '
        'grd_int_anzeige
        '
        Me.grd_int_anzeige.AllowUserToAddRows = False
        Me.grd_int_anzeige.AllowUserToDeleteRows = False
        Me.grd_int_anzeige.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grd_int_anzeige.ColumnCount = 4
        Me.grd_int_anzeige.ColumnHeadersVisible = False
        Me.grd_int_anzeige.Location = New System.Drawing.Point(6, 32)
        Me.grd_int_anzeige.Name = "grd_int_anzeige"
        Me.grd_int_anzeige.ReadOnly = True
        Me.grd_int_anzeige.RowHeadersVisible = False
        Me.grd_int_anzeige.Size = New System.Drawing.Size(746, 92)
        Me.grd_int_anzeige.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        '
        'bar_int_verbleibende_zeit
        '
        Me.bar_int_verbleibende_zeit.Location = New System.Drawing.Point(6, 130)
        Me.bar_int_verbleibende_zeit.Name = "bar_int_verbleibende_zeit"
        Me.bar_int_verbleibende_zeit.Size = New System.Drawing.Size(746, 18)
        '
        'pnl_akk_header
        '
        Me.pnl_akk_header.Controls.Add(Me.Label31)
        Me.pnl_akk_header.Controls.Add(Me.grd_akk_anzeige)
        Me.pnl_akk_header.Controls.Add(Me.bar_akk_zeit)
        Me.pnl_akk_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_akk_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_akk_header.Name = "pnl_akk_header"
        Me.pnl_akk_header.Size = New System.Drawing.Size(760, 157)
        Me.pnl_akk_header.Visible = False
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label31.Location = New System.Drawing.Point(6, 6)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(400, 22)
        Me.Label31.Text = "Akkorddiktat"
        '
        'grd_akk_anzeige
        '
        Me.grd_akk_anzeige.AllowUserToAddRows = False
        Me.grd_akk_anzeige.AllowUserToDeleteRows = False
        Me.grd_akk_anzeige.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grd_akk_anzeige.ColumnCount = 4
        Me.grd_akk_anzeige.ColumnHeadersVisible = False
        Me.grd_akk_anzeige.Location = New System.Drawing.Point(6, 32)
        Me.grd_akk_anzeige.Name = "grd_akk_anzeige"
        Me.grd_akk_anzeige.ReadOnly = True
        Me.grd_akk_anzeige.RowHeadersVisible = False
        Me.grd_akk_anzeige.Size = New System.Drawing.Size(746, 92)
        Me.grd_akk_anzeige.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        '
        'bar_akk_zeit
        '
        Me.bar_akk_zeit.Location = New System.Drawing.Point(6, 130)
        Me.bar_akk_zeit.Name = "bar_akk_zeit"
        Me.bar_akk_zeit.Size = New System.Drawing.Size(746, 18)
        '
        'pnl_fkt_header
        '
        Me.pnl_fkt_header.Controls.Add(Me.Label3)
        Me.pnl_fkt_header.Controls.Add(Me.grd_fkt_anzeige)
        Me.pnl_fkt_header.Controls.Add(Me.bar_fkt)
        Me.pnl_fkt_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_fkt_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_fkt_header.Name = "pnl_fkt_header"
        Me.pnl_fkt_header.Size = New System.Drawing.Size(760, 157)
        Me.pnl_fkt_header.Visible = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(6, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(400, 22)
        Me.Label3.Text = "Funktionen hören"
        '
        'grd_fkt_anzeige
        '
        Me.grd_fkt_anzeige.AllowUserToAddRows = False
        Me.grd_fkt_anzeige.AllowUserToDeleteRows = False
        Me.grd_fkt_anzeige.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grd_fkt_anzeige.ColumnCount = 4
        Me.grd_fkt_anzeige.ColumnHeadersVisible = False
        Me.grd_fkt_anzeige.Location = New System.Drawing.Point(6, 32)
        Me.grd_fkt_anzeige.Name = "grd_fkt_anzeige"
        Me.grd_fkt_anzeige.ReadOnly = True
        Me.grd_fkt_anzeige.RowHeadersVisible = False
        Me.grd_fkt_anzeige.Size = New System.Drawing.Size(746, 92)
        Me.grd_fkt_anzeige.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        '
        'bar_fkt
        '
        Me.bar_fkt.Location = New System.Drawing.Point(6, 130)
        Me.bar_fkt.Name = "bar_fkt"
        Me.bar_fkt.Size = New System.Drawing.Size(746, 18)
        '
        'pnl_mel_header
        '
        Me.pnl_mel_header.Controls.Add(Me.Label1)
        Me.pnl_mel_header.Controls.Add(Me.grd_mel_anzeige)
        Me.pnl_mel_header.Controls.Add(Me.bar_mel_zeit)
        Me.pnl_mel_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_mel_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_mel_header.Name = "pnl_mel_header"
        Me.pnl_mel_header.Size = New System.Drawing.Size(760, 157)
        Me.pnl_mel_header.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(400, 22)
        Me.Label1.Text = "Melodiediktat"
        '
        'grd_mel_anzeige
        '
        Me.grd_mel_anzeige.AllowUserToAddRows = False
        Me.grd_mel_anzeige.AllowUserToDeleteRows = False
        Me.grd_mel_anzeige.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grd_mel_anzeige.ColumnCount = 4
        Me.grd_mel_anzeige.ColumnHeadersVisible = False
        Me.grd_mel_anzeige.Location = New System.Drawing.Point(6, 32)
        Me.grd_mel_anzeige.Name = "grd_mel_anzeige"
        Me.grd_mel_anzeige.ReadOnly = True
        Me.grd_mel_anzeige.RowHeadersVisible = False
        Me.grd_mel_anzeige.Size = New System.Drawing.Size(746, 92)
        Me.grd_mel_anzeige.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        '
        'bar_mel_zeit
        '
        Me.bar_mel_zeit.Location = New System.Drawing.Point(6, 130)
        Me.bar_mel_zeit.Name = "bar_mel_zeit"
        Me.bar_mel_zeit.Size = New System.Drawing.Size(746, 18)
        '
        'pnl_rhythmus_header
        '
        Me.pnl_rhythmus_header.Controls.Add(Me.Label12)
        Me.pnl_rhythmus_header.Controls.Add(Me.grd_rhy_anzeige)
        Me.pnl_rhythmus_header.Controls.Add(Me.bar_rhy)
        Me.pnl_rhythmus_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_rhythmus_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_rhythmus_header.Name = "pnl_rhythmus_header"
        Me.pnl_rhythmus_header.Size = New System.Drawing.Size(760, 157)
        Me.pnl_rhythmus_header.Visible = False
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(6, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(400, 22)
        Me.Label12.Text = "Rhythmusdiktat"
        '
        'grd_rhy_anzeige
        '
        Me.grd_rhy_anzeige.AllowUserToAddRows = False
        Me.grd_rhy_anzeige.AllowUserToDeleteRows = False
        Me.grd_rhy_anzeige.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grd_rhy_anzeige.ColumnCount = 4
        Me.grd_rhy_anzeige.ColumnHeadersVisible = False
        Me.grd_rhy_anzeige.Location = New System.Drawing.Point(6, 32)
        Me.grd_rhy_anzeige.Name = "grd_rhy_anzeige"
        Me.grd_rhy_anzeige.ReadOnly = True
        Me.grd_rhy_anzeige.RowHeadersVisible = False
        Me.grd_rhy_anzeige.Size = New System.Drawing.Size(746, 92)
        Me.grd_rhy_anzeige.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        '
        'bar_rhy
        '
        Me.bar_rhy.Location = New System.Drawing.Point(6, 130)
        Me.bar_rhy.Name = "bar_rhy"
        Me.bar_rhy.Size = New System.Drawing.Size(746, 18)
        '
        'pnl_ts_header
        '
        Me.pnl_ts_header.Controls.Add(Me.Label2)
        Me.pnl_ts_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_ts_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_ts_header.Name = "pnl_ts_header"
        Me.pnl_ts_header.Size = New System.Drawing.Size(760, 40)
        Me.pnl_ts_header.Visible = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(6, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(500, 24)
        Me.Label2.Text = "Vierstimmiger Satz"
        '
        'pnl_gb_header
        '
        Me.pnl_gb_header.Controls.Add(Me.Label13)
        Me.pnl_gb_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_gb_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_gb_header.Name = "pnl_gb_header"
        Me.pnl_gb_header.Size = New System.Drawing.Size(760, 40)
        Me.pnl_gb_header.Visible = False
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.Location = New System.Drawing.Point(6, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(500, 24)
        Me.Label13.Text = "Generalbass"
        '
        'pnl_fkt_ablesen_header
        '
        Me.pnl_fkt_ablesen_header.Controls.Add(Me.Label4)
        Me.pnl_fkt_ablesen_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_fkt_ablesen_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_fkt_ablesen_header.Name = "pnl_fkt_ablesen_header"
        Me.pnl_fkt_ablesen_header.Size = New System.Drawing.Size(760, 40)
        Me.pnl_fkt_ablesen_header.Visible = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(6, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(500, 24)
        Me.Label4.Text = "Funktionen ablesen"
        '
        'pnl_fkt_aufschreiben_header
        '
        Me.pnl_fkt_aufschreiben_header.Controls.Add(Me.Label5)
        Me.pnl_fkt_aufschreiben_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_fkt_aufschreiben_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_fkt_aufschreiben_header.Name = "pnl_fkt_aufschreiben_header"
        Me.pnl_fkt_aufschreiben_header.Size = New System.Drawing.Size(760, 40)
        Me.pnl_fkt_aufschreiben_header.Visible = False
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(6, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(500, 24)
        Me.Label5.Text = "Funktionen aufschreiben"
        '
        'pnl_int_ablesen_header
        '
        Me.pnl_int_ablesen_header.Controls.Add(Me.Label6)
        Me.pnl_int_ablesen_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_int_ablesen_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_int_ablesen_header.Name = "pnl_int_ablesen_header"
        Me.pnl_int_ablesen_header.Size = New System.Drawing.Size(760, 40)
        Me.pnl_int_ablesen_header.Visible = False
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(6, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(500, 24)
        Me.Label6.Text = "Intervalle ablesen"
        '
        'pnl_int_aufschreiben_header
        '
        Me.pnl_int_aufschreiben_header.Controls.Add(Me.Label7)
        Me.pnl_int_aufschreiben_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_int_aufschreiben_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_int_aufschreiben_header.Name = "pnl_int_aufschreiben_header"
        Me.pnl_int_aufschreiben_header.Size = New System.Drawing.Size(760, 40)
        Me.pnl_int_aufschreiben_header.Visible = False
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(6, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(500, 24)
        Me.Label7.Text = "Intervalle aufschreiben"
        '
        'pnl_akk_ablesen_header
        '
        Me.pnl_akk_ablesen_header.Controls.Add(Me.Label8)
        Me.pnl_akk_ablesen_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_akk_ablesen_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_akk_ablesen_header.Name = "pnl_akk_ablesen_header"
        Me.pnl_akk_ablesen_header.Size = New System.Drawing.Size(760, 40)
        Me.pnl_akk_ablesen_header.Visible = False
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(6, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(500, 24)
        Me.Label8.Text = "Akkorde ablesen"
        '
        'pnl_akk_aufschreiben_header
        '
        Me.pnl_akk_aufschreiben_header.Controls.Add(Me.Label9)
        Me.pnl_akk_aufschreiben_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_akk_aufschreiben_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_akk_aufschreiben_header.Name = "pnl_akk_aufschreiben_header"
        Me.pnl_akk_aufschreiben_header.Size = New System.Drawing.Size(760, 40)
        Me.pnl_akk_aufschreiben_header.Visible = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(6, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(500, 24)
        Me.Label9.Text = "Akkorde aufschreiben"
        '
        'pnl_kad_aufschreiben_header
        '
        Me.pnl_kad_aufschreiben_header.Controls.Add(Me.Label10)
        Me.pnl_kad_aufschreiben_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_kad_aufschreiben_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_kad_aufschreiben_header.Name = "pnl_kad_aufschreiben_header"
        Me.pnl_kad_aufschreiben_header.Size = New System.Drawing.Size(760, 40)
        Me.pnl_kad_aufschreiben_header.Visible = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(6, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(500, 24)
        Me.Label10.Text = "Kadenzen"
        '
        'pnl_skalen
        '
        Me.pnl_skalen.Controls.Add(Me.lbl_99)
        Me.pnl_skalen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_skalen.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_skalen.Name = "pnl_skalen"
        Me.pnl_skalen.Size = New System.Drawing.Size(760, 40)
        Me.pnl_skalen.Visible = False
        '
        'lbl_99
        '
        Me.lbl_99.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_99.Location = New System.Drawing.Point(6, 8)
        Me.lbl_99.Name = "lbl_99"
        Me.lbl_99.Size = New System.Drawing.Size(500, 24)
        Me.lbl_99.Text = "Tonleitern"
        '
        'pnl_noten_header
        '
        Me.pnl_noten_header.Controls.Add(Me.lbl_noten)
        Me.pnl_noten_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_noten_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_noten_header.Name = "pnl_noten_header"
        Me.pnl_noten_header.Size = New System.Drawing.Size(760, 40)
        Me.pnl_noten_header.Visible = False
        '
        'lbl_noten
        '
        Me.lbl_noten.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_noten.Location = New System.Drawing.Point(6, 8)
        Me.lbl_noten.Name = "lbl_noten"
        Me.lbl_noten.Size = New System.Drawing.Size(500, 24)
        Me.lbl_noten.Text = "Tonbenennung"
        '
        'pnl_schlussbildungen_toolbar
        '
        Me.pnl_schlussbildungen_toolbar.Controls.Add(Me.Label14)
        Me.pnl_schlussbildungen_toolbar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_schlussbildungen_toolbar.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_schlussbildungen_toolbar.Name = "pnl_schlussbildungen_toolbar"
        Me.pnl_schlussbildungen_toolbar.Size = New System.Drawing.Size(760, 40)
        Me.pnl_schlussbildungen_toolbar.Visible = False
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(6, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(500, 24)
        Me.Label14.Text = "Vorspielmodus"
        '
        'pnl_int_eingabe
        '
        Me.pnl_int_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_int_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_int_eingabe.Name = "pnl_int_eingabe"
        Me.pnl_int_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_int_eingabe.Visible = False
        '
        'pnl_akk_eingabe
        '
        Me.pnl_akk_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_akk_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_akk_eingabe.Name = "pnl_akk_eingabe"
        Me.pnl_akk_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_akk_eingabe.Visible = False
        '
        'pnl_fkt_eingabe
        '
        Me.pnl_fkt_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_fkt_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_fkt_eingabe.Name = "pnl_fkt_eingabe"
        Me.pnl_fkt_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_fkt_eingabe.Visible = False
        '
        'pnl_fkt_ablesen_eingabe
        '
        Me.pnl_fkt_ablesen_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_fkt_ablesen_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_fkt_ablesen_eingabe.Name = "pnl_fkt_ablesen_eingabe"
        Me.pnl_fkt_ablesen_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_fkt_ablesen_eingabe.Visible = False
        '
        'pnl_fkt_aufschreiben_eingabe
        '
        Me.pnl_fkt_aufschreiben_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_fkt_aufschreiben_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_fkt_aufschreiben_eingabe.Name = "pnl_fkt_aufschreiben_eingabe"
        Me.pnl_fkt_aufschreiben_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_fkt_aufschreiben_eingabe.Visible = False
        '
        'pnl_int_ablesen_eingabe
        '
        Me.pnl_int_ablesen_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_int_ablesen_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_int_ablesen_eingabe.Name = "pnl_int_ablesen_eingabe"
        Me.pnl_int_ablesen_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_int_ablesen_eingabe.Visible = False
        '
        'pnl_int_aufschreiben_eingabe
        '
        Me.pnl_int_aufschreiben_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_int_aufschreiben_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_int_aufschreiben_eingabe.Name = "pnl_int_aufschreiben_eingabe"
        Me.pnl_int_aufschreiben_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_int_aufschreiben_eingabe.Visible = False
        '
        'pnl_akk_ablesen_eingabe
        '
        Me.pnl_akk_ablesen_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_akk_ablesen_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_akk_ablesen_eingabe.Name = "pnl_akk_ablesen_eingabe"
        Me.pnl_akk_ablesen_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_akk_ablesen_eingabe.Visible = False
        '
        'pnl_akk_aufschreiben_eingabe
        '
        Me.pnl_akk_aufschreiben_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_akk_aufschreiben_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_akk_aufschreiben_eingabe.Name = "pnl_akk_aufschreiben_eingabe"
        Me.pnl_akk_aufschreiben_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_akk_aufschreiben_eingabe.Visible = False
        '
        'pnl_kad_aufschreiben_eingabe
        '
        Me.pnl_kad_aufschreiben_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_kad_aufschreiben_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_kad_aufschreiben_eingabe.Name = "pnl_kad_aufschreiben_eingabe"
        Me.pnl_kad_aufschreiben_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_kad_aufschreiben_eingabe.Visible = False
        '
        'pnl_skalen_eingabe
        '
        Me.pnl_skalen_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_skalen_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_skalen_eingabe.Name = "pnl_skalen_eingabe"
        Me.pnl_skalen_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_skalen_eingabe.Visible = False
        '
        'pnl_noten_eingabe
        '
        Me.pnl_noten_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_noten_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_noten_eingabe.Name = "pnl_noten_eingabe"
        Me.pnl_noten_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_noten_eingabe.Visible = False
        '
        'pnl_schlussbildungen_anzeige
        '
        Me.pnl_schlussbildungen_anzeige.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_schlussbildungen_anzeige.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_schlussbildungen_anzeige.Name = "pnl_schlussbildungen_anzeige"
        Me.pnl_schlussbildungen_anzeige.Size = New System.Drawing.Size(760, 300)
        Me.pnl_schlussbildungen_anzeige.Visible = False
        '
        'pnl_schlussbildungen_eingabe
        '
        Me.pnl_schlussbildungen_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_schlussbildungen_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_schlussbildungen_eingabe.Name = "pnl_schlussbildungen_eingabe"
        Me.pnl_schlussbildungen_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_schlussbildungen_eingabe.Visible = False
        '
        'pnl_hörbeispiele_header
        '
        Me.pnl_hörbeispiele_header.Controls.Add(Me.Label11)
        Me.pnl_hörbeispiele_header.Controls.Add(Me.lbl_hörbeispiele_vorspielung)
        Me.pnl_hörbeispiele_header.Controls.Add(Me.lbl_hörbeispiele_verbleibende_zeit)
        Me.pnl_hörbeispiele_header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_hörbeispiele_header.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_hörbeispiele_header.Name = "pnl_hörbeispiele_header"
        Me.pnl_hörbeispiele_header.Size = New System.Drawing.Size(760, 23)
        Me.pnl_hörbeispiele_header.Visible = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(6, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(300, 22)
        Me.Label11.Text = "Hörbeispiele"
        '
        'grd_hörbeispiele
        '
        Me.grd_hörbeispiele.AllowUserToAddRows = False
        Me.grd_hörbeispiele.AllowUserToDeleteRows = False
        Me.grd_hörbeispiele.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grd_hörbeispiele.ColumnCount = 4
        Me.grd_hörbeispiele.ColumnHeadersVisible = False
        Me.grd_hörbeispiele.Location = New System.Drawing.Point(6, 220)
        Me.grd_hörbeispiele.Name = "grd_hörbeispiele"
        Me.grd_hörbeispiele.ReadOnly = True
        Me.grd_hörbeispiele.RowHeadersVisible = False
        Me.grd_hörbeispiele.Size = New System.Drawing.Size(746, 70)
        Me.grd_hörbeispiele.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        '
        'lbl_hörbeispiele_vorspielung
        '
        Me.lbl_hörbeispiele_vorspielung.Location = New System.Drawing.Point(310, 2)
        Me.lbl_hörbeispiele_vorspielung.Name = "lbl_hörbeispiele_vorspielung"
        Me.lbl_hörbeispiele_vorspielung.Size = New System.Drawing.Size(220, 20)
        Me.lbl_hörbeispiele_vorspielung.Text = ""
        '
        'lbl_hörbeispiele_verbleibende_zeit
        '
        Me.lbl_hörbeispiele_verbleibende_zeit.Location = New System.Drawing.Point(540, 2)
        Me.lbl_hörbeispiele_verbleibende_zeit.Name = "lbl_hörbeispiele_verbleibende_zeit"
        Me.lbl_hörbeispiele_verbleibende_zeit.Size = New System.Drawing.Size(212, 20)
        Me.lbl_hörbeispiele_verbleibende_zeit.Text = ""
        '
        'pnl_hörbeispiele_eingabe
        '
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.lbl_hörbeispiele_aufgabe1)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.txt_hörbeispiele_antwort1)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.lbl_hörbeispiele_begründung1)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.txt_hörbeispiele_begründung1)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.lbl_hörbeispiele_auflösung_antwort1)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.lbl_hörbeispiele_auflösung_begründung1)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.lbl_hörbeispiele_aufgabe2)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.txt_hörbeispiele_antwort2)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.lbl_hörbeispiele_begründung2)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.txt_hörbeispiele_begründung2)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.lbl_hörbeispiele_auflösung_antwort2)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.lbl_hörbeispiele_auflösung_begründung2)
        Me.pnl_hörbeispiele_eingabe.Controls.Add(Me.grd_hörbeispiele)
        Me.pnl_hörbeispiele_eingabe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_hörbeispiele_eingabe.Location = New System.Drawing.Point(1200, 232)
        Me.pnl_hörbeispiele_eingabe.Name = "pnl_hörbeispiele_eingabe"
        Me.pnl_hörbeispiele_eingabe.Size = New System.Drawing.Size(760, 300)
        Me.pnl_hörbeispiele_eingabe.Visible = False
        '
        'lbl_hörbeispiele_aufgabe1
        '
        Me.lbl_hörbeispiele_aufgabe1.Location = New System.Drawing.Point(6, 8)
        Me.lbl_hörbeispiele_aufgabe1.Name = "lbl_hörbeispiele_aufgabe1"
        Me.lbl_hörbeispiele_aufgabe1.Size = New System.Drawing.Size(746, 20)
        Me.lbl_hörbeispiele_aufgabe1.Text = ""
        '
        'txt_hörbeispiele_antwort1
        '
        Me.txt_hörbeispiele_antwort1.Location = New System.Drawing.Point(6, 32)
        Me.txt_hörbeispiele_antwort1.Name = "txt_hörbeispiele_antwort1"
        Me.txt_hörbeispiele_antwort1.Size = New System.Drawing.Size(762, 20)
        '
        'lbl_hörbeispiele_begründung1
        '
        Me.lbl_hörbeispiele_begründung1.Location = New System.Drawing.Point(400, 8)
        Me.lbl_hörbeispiele_begründung1.Name = "lbl_hörbeispiele_begründung1"
        Me.lbl_hörbeispiele_begründung1.Size = New System.Drawing.Size(352, 20)
        Me.lbl_hörbeispiele_begründung1.Text = "Begründung:"
        '
        'txt_hörbeispiele_begründung1
        '
        Me.txt_hörbeispiele_begründung1.Location = New System.Drawing.Point(400, 32)
        Me.txt_hörbeispiele_begründung1.Name = "txt_hörbeispiele_begründung1"
        Me.txt_hörbeispiele_begründung1.Size = New System.Drawing.Size(352, 20)
        '
        'lbl_hörbeispiele_auflösung_antwort1
        '
        Me.lbl_hörbeispiele_auflösung_antwort1.Location = New System.Drawing.Point(6, 58)
        Me.lbl_hörbeispiele_auflösung_antwort1.Name = "lbl_hörbeispiele_auflösung_antwort1"
        Me.lbl_hörbeispiele_auflösung_antwort1.Size = New System.Drawing.Size(389, 40)
        Me.lbl_hörbeispiele_auflösung_antwort1.Text = ""
        '
        'lbl_hörbeispiele_auflösung_begründung1
        '
        Me.lbl_hörbeispiele_auflösung_begründung1.Location = New System.Drawing.Point(400, 58)
        Me.lbl_hörbeispiele_auflösung_begründung1.Name = "lbl_hörbeispiele_auflösung_begründung1"
        Me.lbl_hörbeispiele_auflösung_begründung1.Size = New System.Drawing.Size(352, 40)
        Me.lbl_hörbeispiele_auflösung_begründung1.Text = ""
        '
        'lbl_hörbeispiele_aufgabe2
        '
        Me.lbl_hörbeispiele_aufgabe2.Location = New System.Drawing.Point(6, 118)
        Me.lbl_hörbeispiele_aufgabe2.Name = "lbl_hörbeispiele_aufgabe2"
        Me.lbl_hörbeispiele_aufgabe2.Size = New System.Drawing.Size(746, 20)
        Me.lbl_hörbeispiele_aufgabe2.Text = ""
        '
        'txt_hörbeispiele_antwort2
        '
        Me.txt_hörbeispiele_antwort2.Location = New System.Drawing.Point(6, 142)
        Me.txt_hörbeispiele_antwort2.Name = "txt_hörbeispiele_antwort2"
        Me.txt_hörbeispiele_antwort2.Size = New System.Drawing.Size(762, 20)
        '
        'lbl_hörbeispiele_begründung2
        '
        Me.lbl_hörbeispiele_begründung2.Location = New System.Drawing.Point(400, 118)
        Me.lbl_hörbeispiele_begründung2.Name = "lbl_hörbeispiele_begründung2"
        Me.lbl_hörbeispiele_begründung2.Size = New System.Drawing.Size(352, 20)
        Me.lbl_hörbeispiele_begründung2.Text = "Begründung:"
        '
        'txt_hörbeispiele_begründung2
        '
        Me.txt_hörbeispiele_begründung2.Location = New System.Drawing.Point(400, 142)
        Me.txt_hörbeispiele_begründung2.Name = "txt_hörbeispiele_begründung2"
        Me.txt_hörbeispiele_begründung2.Size = New System.Drawing.Size(352, 20)
        '
        'lbl_hörbeispiele_auflösung_antwort2
        '
        Me.lbl_hörbeispiele_auflösung_antwort2.Location = New System.Drawing.Point(6, 168)
        Me.lbl_hörbeispiele_auflösung_antwort2.Name = "lbl_hörbeispiele_auflösung_antwort2"
        Me.lbl_hörbeispiele_auflösung_antwort2.Size = New System.Drawing.Size(389, 40)
        Me.lbl_hörbeispiele_auflösung_antwort2.Text = ""
        '
        'lbl_hörbeispiele_auflösung_begründung2
        '
        Me.lbl_hörbeispiele_auflösung_begründung2.Location = New System.Drawing.Point(400, 168)
        Me.lbl_hörbeispiele_auflösung_begründung2.Name = "lbl_hörbeispiele_auflösung_begründung2"
        Me.lbl_hörbeispiele_auflösung_begründung2.Size = New System.Drawing.Size(352, 40)
        Me.lbl_hörbeispiele_auflösung_begründung2.Text = ""
        '
        'pnl_tonart_toolbar
        '
        Me.pnl_tonart_toolbar.Controls.Add(Me.ToolStrip2)
        Me.pnl_tonart_toolbar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_tonart_toolbar.Location = New System.Drawing.Point(1200, 38)
        Me.pnl_tonart_toolbar.Name = "pnl_tonart_toolbar"
        Me.pnl_tonart_toolbar.Size = New System.Drawing.Size(760, 32)
        Me.pnl_tonart_toolbar.Visible = False
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.cbo_tonart, Me.btn_tonart_überprüfen})
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "Tonart:"
        '
        'cbo_tonart
        '
        Me.cbo_tonart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_tonart.Items.AddRange(New Object() {"Ces-Dur", "Ges-Dur", "Des-Dur", "As-Dur", "Es-Dur", "B-Dur", "F-Dur", "C-Dur", "G-Dur", "D-Dur", "A-Dur", "E-Dur", "H-Dur", "Fis-Dur", "Cis-Dur", "as-Moll", "es-Moll", "b-Moll", "f-Moll", "c-Moll", "g-Moll", "d-Moll", "a-Moll", "e-Moll", "h-Moll", "fis-Moll", "cis-Moll", "gis-Moll", "dis-Moll", "ais-Moll"})
        Me.cbo_tonart.Name = "cbo_tonart"
        Me.cbo_tonart.Size = New System.Drawing.Size(121, 25)
        '
        'btn_tonart_überprüfen
        '
        Me.btn_tonart_überprüfen.Name = "btn_tonart_überprüfen"
        Me.btn_tonart_überprüfen.Text = "Überprüfen"
        Me.btn_tonart_überprüfen.Enabled = False
        '
        'pnl_tonart
        '
        Me.pnl_tonart.Controls.Add(Me.img_noten)
        Me.pnl_tonart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_tonart.Location = New System.Drawing.Point(1200, 76)
        Me.pnl_tonart.Name = "pnl_tonart"
        Me.pnl_tonart.Size = New System.Drawing.Size(760, 500)
        Me.pnl_tonart.Visible = False
        '
        'img_noten
        '
        Me.img_noten.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.img_noten.Location = New System.Drawing.Point(6, 6)
        Me.img_noten.Name = "img_noten"
        Me.img_noten.Size = New System.Drawing.Size(740, 300)
        '
        'tab_statistiken
        '
        Me.tab_statistiken.Controls.Add(Me.TabPage1)
        Me.tab_statistiken.Location = New System.Drawing.Point(1200, 6)
        Me.tab_statistiken.Name = "tab_statistiken"
        Me.tab_statistiken.Size = New System.Drawing.Size(770, 500)
        Me.tab_statistiken.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.strp_statistik)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "Statistik"
        '
        'strp_statistik
        '
        Me.strp_statistik.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_statistik_einstellungen, Me.btn_statistik_drucken, Me.btn_statistik_schließen})
        Me.strp_statistik.Name = "strp_statistik"
        '
        'btn_statistik_einstellungen
        '
        Me.btn_statistik_einstellungen.Image = Global.SyleLin.My.Resources.Resources.gear
        Me.btn_statistik_einstellungen.Name = "btn_statistik_einstellungen"
        Me.btn_statistik_einstellungen.Text = "Einstellungen"
        '
        'btn_statistik_drucken
        '
        Me.btn_statistik_drucken.Name = "btn_statistik_drucken"
        Me.btn_statistik_drucken.Text = "Drucken"
        '
        'btn_statistik_schließen
        '
        Me.btn_statistik_schließen.Name = "btn_statistik_schließen"
        Me.btn_statistik_schließen.Text = "Schließen"
        '
        'main_imagelist
        '
        Me.main_imagelist.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.main_imagelist.ImageSize = New System.Drawing.Size(16, 16)
        For Each Schlüssel As String In New String() {"control.png", "cross-script.png", "disk.png", "document-music.png", "document.png", "exclamation-red.png", "exclamation.png", "hand-point-090.png", "paint-brush.png", "pencil.png", "printer.png", "question.png", "smiley-cool.png", "smiley-neutral.png", "smiley-sad.png", "smiley.png", "tick.png"}
            Me.main_imagelist.Images.Add(Schlüssel, New System.Drawing.Bitmap(16, 16))
        Next
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        '
        'MediaPlayer
        '
        Me.MediaPlayer.Location = New System.Drawing.Point(0, 0)
        Me.MediaPlayer.Name = "MediaPlayer"
        Me.MediaPlayer.Size = New System.Drawing.Size(0, 0)
        Me.MediaPlayer.Visible = False
        '
        'frm_main
        '
        ' No scaling to the font: the code places the panels at fixed pixel positions.
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(784, 742)
        Me.Controls.Add(Me.MediaPlayer)
        Me.Controls.Add(Me.tab_statistiken)
        Me.Controls.Add(Me.pnl_tonart)
        Me.Controls.Add(Me.pnl_tonart_toolbar)
        Me.Controls.Add(Me.pnl_hörbeispiele_eingabe)
        Me.Controls.Add(Me.pnl_hörbeispiele_header)
        Me.Controls.Add(Me.pnl_schlussbildungen_eingabe)
        Me.Controls.Add(Me.pnl_schlussbildungen_anzeige)
        Me.Controls.Add(Me.pnl_noten_eingabe)
        Me.Controls.Add(Me.pnl_skalen_eingabe)
        Me.Controls.Add(Me.pnl_kad_aufschreiben_eingabe)
        Me.Controls.Add(Me.pnl_akk_aufschreiben_eingabe)
        Me.Controls.Add(Me.pnl_akk_ablesen_eingabe)
        Me.Controls.Add(Me.pnl_int_aufschreiben_eingabe)
        Me.Controls.Add(Me.pnl_int_ablesen_eingabe)
        Me.Controls.Add(Me.pnl_fkt_aufschreiben_eingabe)
        Me.Controls.Add(Me.pnl_fkt_ablesen_eingabe)
        Me.Controls.Add(Me.pnl_fkt_eingabe)
        Me.Controls.Add(Me.pnl_akk_eingabe)
        Me.Controls.Add(Me.pnl_int_eingabe)
        Me.Controls.Add(Me.pnl_schlussbildungen_toolbar)
        Me.Controls.Add(Me.pnl_noten_header)
        Me.Controls.Add(Me.pnl_skalen)
        Me.Controls.Add(Me.pnl_kad_aufschreiben_header)
        Me.Controls.Add(Me.pnl_akk_aufschreiben_header)
        Me.Controls.Add(Me.pnl_akk_ablesen_header)
        Me.Controls.Add(Me.pnl_int_aufschreiben_header)
        Me.Controls.Add(Me.pnl_int_ablesen_header)
        Me.Controls.Add(Me.pnl_fkt_aufschreiben_header)
        Me.Controls.Add(Me.pnl_fkt_ablesen_header)
        Me.Controls.Add(Me.pnl_gb_header)
        Me.Controls.Add(Me.pnl_ts_header)
        Me.Controls.Add(Me.pnl_rhythmus_header)
        Me.Controls.Add(Me.pnl_mel_header)
        Me.Controls.Add(Me.pnl_fkt_header)
        Me.Controls.Add(Me.pnl_akk_header)
        Me.Controls.Add(Me.pnl_int_header)
        Me.Controls.Add(Me.pnl_toolbar)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.mnu_main)
        Me.MainMenuStrip = Me.mnu_main
        Me.Name = "frm_main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SyleLin"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnu_main As System.Windows.Forms.MenuStrip
    Friend WithEvents ProgrammToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EinstellungenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatistikToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SpracheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeutschToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BeendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlleÜbungenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntervalleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AkkordeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RhythmusdiktatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MelodiediktatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HörbeispieleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FunktionenHörenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WeitereÜbungenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FunktionenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErkennenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AufschreibenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TonsatzToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÜbenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EigeneAufgabeErstellenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntervalleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AblesenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AufschreibenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AkkordeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AblesenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AufschreibenToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransponierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransponierendeInstrumenteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeneralbassToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasiswissenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TonbenennungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotenAblesenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotenAufschreibenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KadenzenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TonleiternToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DurMollToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KirchentonartenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpezielleTonleiternToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TonartenAblesenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DruckenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotenpapierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeAnzeigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lbl_status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnl_toolbar As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_starten As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_überprüfen As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_drucken As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Hilfe As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnl_int_header As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents grd_int_anzeige As System.Windows.Forms.DataGridView
    Friend WithEvents bar_int_verbleibende_zeit As System.Windows.Forms.ProgressBar
    Friend WithEvents pnl_akk_header As System.Windows.Forms.Panel
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents grd_akk_anzeige As System.Windows.Forms.DataGridView
    Friend WithEvents bar_akk_zeit As System.Windows.Forms.ProgressBar
    Friend WithEvents pnl_fkt_header As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grd_fkt_anzeige As System.Windows.Forms.DataGridView
    Friend WithEvents bar_fkt As System.Windows.Forms.ProgressBar
    Friend WithEvents pnl_mel_header As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grd_mel_anzeige As System.Windows.Forms.DataGridView
    Friend WithEvents bar_mel_zeit As System.Windows.Forms.ProgressBar
    Friend WithEvents pnl_rhythmus_header As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents grd_rhy_anzeige As System.Windows.Forms.DataGridView
    Friend WithEvents bar_rhy As System.Windows.Forms.ProgressBar
    Friend WithEvents pnl_ts_header As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnl_gb_header As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents pnl_fkt_ablesen_header As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnl_fkt_aufschreiben_header As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnl_int_ablesen_header As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnl_int_aufschreiben_header As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnl_akk_ablesen_header As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnl_akk_aufschreiben_header As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnl_kad_aufschreiben_header As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnl_skalen As System.Windows.Forms.Panel
    Friend WithEvents lbl_99 As System.Windows.Forms.Label
    Friend WithEvents pnl_noten_header As System.Windows.Forms.Panel
    Friend WithEvents lbl_noten As System.Windows.Forms.Label
    Friend WithEvents pnl_schlussbildungen_toolbar As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents pnl_int_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_akk_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_fkt_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_fkt_ablesen_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_fkt_aufschreiben_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_int_ablesen_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_int_aufschreiben_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_akk_ablesen_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_akk_aufschreiben_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_kad_aufschreiben_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_skalen_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_noten_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_schlussbildungen_anzeige As System.Windows.Forms.Panel
    Friend WithEvents pnl_schlussbildungen_eingabe As System.Windows.Forms.Panel
    Friend WithEvents pnl_hörbeispiele_header As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents grd_hörbeispiele As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_hörbeispiele_vorspielung As System.Windows.Forms.Label
    Friend WithEvents lbl_hörbeispiele_verbleibende_zeit As System.Windows.Forms.Label
    Friend WithEvents pnl_hörbeispiele_eingabe As System.Windows.Forms.Panel
    Friend WithEvents lbl_hörbeispiele_aufgabe1 As System.Windows.Forms.Label
    Friend WithEvents txt_hörbeispiele_antwort1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_hörbeispiele_begründung1 As System.Windows.Forms.Label
    Friend WithEvents txt_hörbeispiele_begründung1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_hörbeispiele_auflösung_antwort1 As System.Windows.Forms.Label
    Friend WithEvents lbl_hörbeispiele_auflösung_begründung1 As System.Windows.Forms.Label
    Friend WithEvents lbl_hörbeispiele_aufgabe2 As System.Windows.Forms.Label
    Friend WithEvents txt_hörbeispiele_antwort2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_hörbeispiele_begründung2 As System.Windows.Forms.Label
    Friend WithEvents txt_hörbeispiele_begründung2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_hörbeispiele_auflösung_antwort2 As System.Windows.Forms.Label
    Friend WithEvents lbl_hörbeispiele_auflösung_begründung2 As System.Windows.Forms.Label
    Friend WithEvents pnl_tonart_toolbar As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cbo_tonart As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btn_tonart_überprüfen As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_tonart As System.Windows.Forms.Panel
    Friend WithEvents img_noten As System.Windows.Forms.PictureBox
    Friend WithEvents tab_statistiken As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents strp_statistik As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_statistik_einstellungen As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_statistik_drucken As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_statistik_schließen As System.Windows.Forms.ToolStripButton
    Friend WithEvents main_imagelist As System.Windows.Forms.ImageList
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents MediaPlayer As AxWMPLib.AxWindowsMediaPlayer
End Class
