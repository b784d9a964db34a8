#Region "Imports"
Imports System.IO
Imports System.Collections.ObjectModel
#End Region
''' <summary>
''' Stellt Strukturen, Variablen, Prozeduren und Funktionen für den Zugriff auf XML-Dateien zur Verfügung.
''' </summary>
Module md_xml
#Region "Strukturen, Variablen, Konstanten"
    ''' <summary>
    ''' Pfad zum globalen Programmdatenordner
    ''' </summary>
    Public Pfad_AppData As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\SyleLin\"
    ''' <summary>
    ''' Pfad zum Installationsverzeichnis von SyleLin
    ''' </summary>
    Public Pfad_Programm As String = Application.StartupPath & "\"
    ''' <summary>
    ''' Pfad zum Benutzerverzeichnis von SyleLin
    ''' </summary>
    Public Pfad_Benutzer As String = Pfad_AppData & "users\"
    ''' <summary>
    ''' Pfad zum temporären Verzeichnis
    ''' </summary>
    Public Pfad_TEMP As String = Path.GetTempPath & "\"
    ''' <summary>
    ''' Pfad zum Hilfedateienverzeichnis von SyleLin
    ''' </summary>
    Public Pfad_HELP As String = Pfad_Programm & "data\help\"
    ''' <summary>
    ''' Pfad zum Übungsdateiverzeichnis von SyleLin
    ''' </summary>
    Public Pfad_XML As String = Pfad_Programm & "data\xml\"
    ''' <summary>
    ''' Pfad zum Audiodateiverzeichnis von SyleLin
    ''' </summary>
    Public Pfad_AUDIO As String = Pfad_Programm & "data\audio\"
    ''' <summary>
    ''' Pfad zum Bilddateiverzeichnis von SyleLin
    ''' </summary>
    Public Pfad_IMG As String = Pfad_Programm & "data\img\"
    ''' <summary>
    ''' Gibt an, ob SyleLin als DEMO- oder Vollversion läuft
    ''' </summary>
    Public DEMOVERSION As Boolean = True
    ''' <summary>
    ''' Gibt an, ob zur Programmausführung der Entwicklungsmodus oder der Normalmodus aktiv ist
    ''' </summary>
    Public Dev_Modus As Boolean = False
    ''' <summary>
    ''' Gibt an, ob die Programmausgabe nur auf Deutsch erfolgen soll
    ''' </summary>
    Public NURDEUTSCH As Boolean = True

    ''' <summary>
    ''' One Random for the whole module. New instances created in quick succession can share a
    ''' clock-based seed and repeat the same picks.
    ''' </summary>
    Private Zufall As New Random
    ''' <summary>
    ''' Struktur, die das prozentuale Ergebnis samt Datum umfasst.
    ''' </summary>
    Public Structure Ergebnis_Info
        ''' <summary>
        ''' Prozentsatz zur vergangenen Übung.
        ''' </summary>
        Dim Prozentsatz As Single
        ''' <summary>
        ''' Datum des Abschlusses der vergangenen Übung.
        ''' </summary>
        Dim Datum As String
        ''' <summary>
        ''' Grafischer Bereich, welcher den Prozentsatz umfasst.
        ''' </summary>
        Dim Bereich As Drawing.Rectangle
    End Structure
#End Region
#Region "General Methods"

    Public Sub Pfade_Überprüfen()
        'Überprüfe die Existenz des einzigen fixen Pfads!
        If Not Directory.Exists(Pfad_Programm) Then
            ' The dialog is modal. After it closes, End stops the whole program, since none of the
            ' derived paths can work without the program folder.
            With frm_fehler
                .lbl_beschreibung.Text = "Der Programmordner " & Pfad_Programm & " wurde nicht gefunden."
                .lbl_behebung.Text = "Installieren Sie SyleLin neu."
                .ShowDialog()
            End With
            End
        End If

        'Weise alle Variablen immer korrekt zu
        Pfad_HELP = Pfad_Programm & "data\help\"
        ' Rebuilding from Pfad_Programm keeps these paths in step with its current value.
        Pfad_XML = Pfad_Programm & "data\xml\"
        Pfad_AUDIO = Pfad_Programm & "data\audio\"
        Pfad_IMG = Pfad_Programm & "data\img\"
        'Erstelle, wenn nötig, zunächst den Programmdaten und anschließend den users-Ordner!
        If Not Directory.Exists(Pfad_AppData) Then
            'Denn erst jetzt wissen wir, dass das Verzeichnis nicht existiert, also können wir es erstellen
            MkDir(Pfad_AppData)
        End If

        'Dasselbe auch für den Benutzerordner
        If Not Directory.Exists(Pfad_Benutzer) Then
            'Denn erst jetzt wissen wir, dass das Verzeichnis nicht existiert, also können wir es erstellen
            MkDir(Pfad_Benutzer)
        End If
    End Sub
    ''' <summary>
    ''' Löscht einen bestehenden Benutzer aus dem Verzeichnis.
    ''' </summary>
    ''' <param name="Benutzername">Bezeichnet den zu löschenden Benutzer</param>
    Public Sub Benutzer_Löschen(ByVal Benutzername As String)
        ' Each file is removed only if present, so a user with missing files can still be deleted.
        If File.Exists(Pfad_Benutzer & Benutzername & ".xml") Then
            Kill(Pfad_Benutzer & Benutzername & ".xml")
        End If
        If File.Exists(Pfad_Benutzer & Benutzername & "_exc.xml") Then
            Kill(Pfad_Benutzer & Benutzername & "_exc.xml")
        End If
        If File.Exists(Pfad_Benutzer & Benutzername & "_res.xml") Then
            Kill(Pfad_Benutzer & Benutzername & "_res.xml")
        End If
    End Sub
    ''' <summary>
    ''' Löscht die zum angegebenen Benutzer gespeicherten Daten wie bspw. die Ergebnishistorie oder gelöste Übungen.
    ''' </summary>
    ''' <param name="DatenArt">Gibt an, welche Daten gelöscht werden sollen.</param>
    ''' <param name="Benutzername">Name des Benutzers, von welchem die Daten gelöscht werden sollen.</param>
    Public Sub Benutzerdaten_Löschen(ByVal DatenArt As Integer, ByVal Benutzername As String)
        'Dateiart: 
        ' 0 --> Benutzereinstellungen 
        ' 1 --> bereits gelöste Beispiele 
        ' 2 --> Ergebnishistorie 
        Dim Benutzerdatei As String
        Dim WritetoDisk As StreamWriter
        ' Only 0, 1 and 2 are handled; any other value leaves all files untouched. CreateText
        ' truncates an existing file, so this resets it to its header.
        If DatenArt = 0 Then
            Benutzerdatei = Pfad_Benutzer & Benutzername & ".xml"
            WritetoDisk = File.CreateText(Benutzerdatei)
            WritetoDisk.WriteLine("<settings>")
            WritetoDisk.Close()
        ElseIf DatenArt = 1 Then
            Benutzerdatei = Pfad_Benutzer & Benutzername & "_exc.xml"
            WritetoDisk = File.CreateText(Benutzerdatei)
            WritetoDisk.WriteLine("#### Already worked exercises ####")
            WritetoDisk.Close()
        ElseIf DatenArt = 2 Then
            Benutzerdatei = Pfad_Benutzer & Benutzername & "_res.xml"
            WritetoDisk = File.CreateText(Benutzerdatei)
            WritetoDisk.WriteLine("#### Results ####")
            ' The results file starts with two header lines because the history reader takes lines
            ' in pairs. With one header, every result would be paired with the previous entry's
            ' date line.
            WritetoDisk.WriteLine("#### Results ####")
            WritetoDisk.Close()
        End If

    End Sub
    ''' <summary>
    ''' Legt einen neuen Benutzer an.
    ''' </summary>
    ''' <param name="Benutzername">Name des neuen Benutzers.</param>
    ''' <returns>Gibt True zurück, wenn der Benutzer bereits existiert; sonst wird er angelegt und False zurückgegeben.</returns>
    Public Function Create_New_User(ByVal Benutzername As String) As Boolean
        Dim Benutzerdatei As String
        Dim WritetoDisk As StreamWriter
        ' Only the settings file decides whether the user exists. If it is there, nothing is
        ' written and True is returned.
        Create_New_User = False
        'Einstellungsdatei
        Benutzerdatei = Pfad_Benutzer & Benutzername & ".xml"
        If File.Exists(Benutzerdatei) Then
            Create_New_User = True
            Return Create_New_User
        Else
            ' Otherwise all three files are created, replacing any _exc.xml or _res.xml left under
            ' that name.
            WritetoDisk = File.CreateText(Benutzerdatei)
            WritetoDisk.WriteLine("<settings>")
            WritetoDisk.Close()
            'Datei für bereits gelöste Beispiele
            Benutzerdatei = Pfad_Benutzer & Benutzername & "_exc.xml"
            WritetoDisk = File.CreateText(Benutzerdatei)
            WritetoDisk.WriteLine("#### Already worked exercises ####")
            WritetoDisk.Close()
            'Datei für die Ergebnishistory
            Benutzerdatei = Pfad_Benutzer & Benutzername & "_res.xml"
            WritetoDisk = File.CreateText(Benutzerdatei)
            WritetoDisk.WriteLine("#### Results ####")
            ' Two header lines keep the pair-wise reading in Get_Ergebnisse_History aligned with
            ' each result/date pair.
            WritetoDisk.WriteLine("#### Results ####")
            WritetoDisk.Close()
            Return Create_New_User
        End If
    End Function
    ''' <summary>
    ''' Eine Funktion, welche angegebene Einstellungen aus einer Übungsdatei entnimmt und zurückgibt.
    ''' </summary>
    ''' <param name="ÜbungsID">Bezeichnet die Übungs-ID, welche die Einstellung enthält. Übergebe 50, wenn es sich um eine allgemeine Einstellung handelt!</param>
    ''' <param name="Bezeichner">Bezeichnet eine bestimmte Einstellung bzw. die zu suchende Variable.</param>
    ''' <returns>Gibt den Inhalt der angegebenen Einstellung zurück.</returns>
    Public Function Get_Setting(ByVal ÜbungsID As Integer, ByVal Bezeichner As String) As String
        ' This is returned unchanged when no line matches.
        Get_Setting = "fehler"
        Dim Benutzerdatei As String
        ' ID 50 reads the shared common.xml instead of the current user's file.
        If ÜbungsID <> 50 Then
            Benutzerdatei = Pfad_Benutzer & frm_main.Benutzername & ".xml"
        Else
            Benutzerdatei = Pfad_Benutzer & "common.xml"
        End If
        'Es wird aus der Datei gelesen
        Dim Datei As StreamReader
        Dim Einstellungen() As String
        Datei = File.OpenText(Benutzerdatei)
        Do
            Einstellungen = Datei.ReadLine().Split("*"c)
            ' Only lines with exactly three "*"-separated fields count. Headers like "<settings>"
            ' and values that themselves contain "*" are skipped.
            If Einstellungen.Length = 3 Then
                ' The ID is compared numerically via Val and the name case-insensitively after
                ' trimming. So "3* Tempo *120" matches (3, "tempo") and returns "120". The first
                ' match wins.
                If Val(Einstellungen(0)) = ÜbungsID And _
                LCase(Trim(Einstellungen(1))) = LCase(Trim(Bezeichner)) Then
                    Get_Setting = Trim(Einstellungen(2))
                    Exit Do
                End If
            End If
        Loop Until Datei.EndOfStream
        Datei.Close()
        Return Get_Setting
    End Function
    ''' <summary>
    ''' Eine Prozedur, welche angegebene Einstellungen in eine Übungsdatei schreibt.
    ''' </summary>
    ''' <param name="ÜbungsID">Bezeichnet die Übungs-ID, welche die Einstellung enthält. Übergebe 50, wenn es sich um eine allgemeine Einstellung handelt!</param>
    ''' <param name="Bezeichner">Bezeichnet eine bestimmte Einstellung bzw. die zu suchende Variable.</param>
    ''' <param name="Daten">Die Einstellung, welche als Pendant zum Bezeichner in der Datei abgespeichert werden soll.</param>
    Public Sub Put_Setting(ByVal ÜbungsID As Integer, ByVal Bezeichner As String, ByVal Daten As String)
        Dim Benutzerdatei As String
        If ÜbungsID <> 50 Then
            Benutzerdatei = Pfad_Benutzer & frm_main.Benutzername & ".xml"
        Else
            Benutzerdatei = Pfad_Benutzer & "common.xml"
        End If

        'Herausfiltern, ob Daten bereits vorhanden sind
        Dim Datei As StreamReader
        Dim Einstellungen() As String
        Datei = File.OpenText(Benutzerdatei)
        Dim Zeile As Integer
        'Zeile dient zum Speichern des Zeilenindex, wo die Einstellung steht
        Dim Schreiben As StreamWriter
        Dim Fund As Boolean = False
        Zeile = 0
        Do
            ' Zeile counts from 1 and stops at the first match, so it holds the 1-based line
            ' number of that entry.
            Zeile += 1
            Einstellungen = Datei.ReadLine().Split("*"c)
            If Einstellungen.Length = 3 Then
                If Val(Einstellungen(0)) = ÜbungsID And _
                LCase(Trim(Einstellungen(1))) = LCase(Trim(Bezeichner)) Then
                    Fund = True
                    Exit Do
                End If
            End If
        Loop Until Datei.EndOfStream
        Datei.Close()

        Dim Datenspeicher() As String
        If Fund Then
            'Die Einstellung wurde gefunden, also die gesamte Datei kopieren, umschreiben und dabei den Index sowie den neuen Datensatz neu bestimmen!
            Dim AnzahlZeilen As Integer
            'Die gesamte Datei zeilenweise speichern
            ReDim Datenspeicher(0)
            AnzahlZeilen = 0
            Datei = File.OpenText(Benutzerdatei)
            Do
                AnzahlZeilen += 1
                ' Datenspeicher is filled from index 1 and leaves 0 unused, so it lines up with
                ' the 1-based Zeile. A match on the third line replaces Datenspeicher(3).
                ReDim Preserve Datenspeicher(AnzahlZeilen)
                Datenspeicher(AnzahlZeilen) = Datei.ReadLine()
            Loop Until Datei.EndOfStream
            Datei.Close()

            'Nun wurde also die Einstellung gefunden. Es muss die gesamte Datei neu geschrieben werden.
            'Die bereits gespeicherten Informationen können einfach so übernommen werden, die geänderte Einstellung wird mit den neuen Daten gefüllt.
            Datenspeicher(Zeile) = ÜbungsID.ToString & "*" & Trim(Bezeichner) & "*" & Trim(Daten)
            Zeile = 0
            ' The whole file is rewritten with only the matching line replaced. The name is stored
            ' in the caller's spelling and case.
            Schreiben = File.CreateText(Benutzerdatei)
            For Zeile = 1 To AnzahlZeilen
                Schreiben.WriteLine(Datenspeicher(Zeile))
            Next
            Schreiben.Close()
        Else
            'Die Einstellung wurde nicht gefunden, also wird lediglich eine neue Einstellung an die Datei angehängt.
            Schreiben = File.AppendText(Benutzerdatei)
            ' A new setting goes at the end. A value containing "*" gives more than three fields,
            ' so later reads skip that line.
            Schreiben.WriteLine(ÜbungsID.ToString & "*" & Trim(Bezeichner) & "*" & Trim(Daten))
            Schreiben.Close()
        End If
    End Sub
    ''' <summary>
    ''' Stellt einen Liste an Ergebnissen eines bestimmten Übungstypes zurück.
    ''' </summary>
    ''' <param name="TypNr">Welcher Übungstyp, für den die Ergebnisse zurückgegeben werden sollen</param>
    ''' <returns>Gibt eine Liste aller vergangenen Ergebnisse eines Übungstyps zurück. Über die Eigenschaft Last() ist das letzte, also das neueste, Ergebnis abrufbar.</returns>
    Public Function Get_Ergebnisse_History(ByVal TypNr As Integer) As Ergebnis_Info()
        Dim EInfo(0) As Ergebnis_Info
        Dim Benutzerdatei As String = Pfad_Benutzer & frm_main.Benutzername & "_res.xml"
        Dim Datei As StreamReader = File.OpenText(Benutzerdatei)
        Dim ErgebnisZeile, ErgebnisDatumZeile As String
        Dim n As Integer = -1
        ' Each pass reads a result line and its date line. Only the first is checked against the
        ' prefix, and the same prefix length is cut from the date line.
        Do
            ' Lines are lowercased before parsing, so the stored date text comes back lowercased
            ' too.
            ErgebnisZeile = Trim(LCase(Datei.ReadLine()))
            ErgebnisDatumZeile = Trim(LCase(Datei.ReadLine()))
            ' The prefix includes the closing ">", so type 1 does not match "<result 12>". For
            ' TypNr 12 the prefix is 9 + 2 = 11 characters, and "<result 12>85.5" yields 85.5.
            If Left(ErgebnisZeile, 9 + Len(TypNr.ToString)) = "<result " & TypNr.ToString & ">" Then
                ' n starts at -1, so the first hit overwrites the preallocated element 0. With no
                ' hits the caller still gets one element with Prozentsatz 0 and no date.
                n += 1
                ReDim Preserve EInfo(n)
                'Erzeugen der Informationen Prozentsatz und Datum, wobei die zwei Zeilen sozusagen als gültig vorausgesetzt werden
                ' Val reads only "." as decimal point; files written before under e.g. de-DE hold ",".
                EInfo(n).Prozentsatz = Val(Replace(Right(ErgebnisZeile, Len(ErgebnisZeile) - 9 - Len(TypNr.ToString)), ",", "."))
                EInfo(n).Datum = Right(ErgebnisDatumZeile, Len(ErgebnisDatumZeile) - 9 - Len(TypNr.ToString))
            End If
        Loop Until Datei.EndOfStream
        Datei.Close()
        Return EInfo
    End Function
    ''' <summary>
    ''' Fügt ein neue Eintragung zur Ergebnishistorie unter dem angegebenen Typ an.
    ''' </summary>
    ''' <param name="TypNr">Bezeichnet den Typ, auf welchen sich das Ergebnis bezieht.</param>
    ''' <param name="Prozentergebnis">Bezeichnet den Prozentsatz, welcher der Ergebnishistorie hinzugefügt werden soll.</param>
    Public Sub Add_Ergebnisse_History(ByVal TypNr As Integer, ByVal Prozentergebnis As Single)
        Dim Benutzerdatei As String = Pfad_Benutzer & frm_main.Benutzername & "_res.xml"
        Dim Schreiben As StreamWriter = File.AppendText(Benutzerdatei)
        ' The value line must come before the date line, because the reader takes the first line
        ' of each pair as the percentage.
        Schreiben.WriteLine("<result " & TypNr.ToString & ">" & Prozentergebnis.ToString(Globalization.CultureInfo.InvariantCulture))
        Schreiben.WriteLine("<result " & TypNr.ToString & ">" & Now.ToString("d"))
        Schreiben.Close()
    End Sub

    ''' <summary>
    ''' Stellt eine Funktion zur Auswahl einer Übungsdatei des angegebenen Typs zur Verfügung.
    ''' </summary>
    ''' <param name="Sub_ID">Welcher Typ, für den zufällig eine Datei ausgewählt und als Übung kreiert werden soll</param>
    ''' <returns>Übergibt die auszuführende Aufgabendatei.</returns>
    Public Function Get_Aufgabe(ByVal Sub_ID As String) As String
        Get_Aufgabe = ""
        'Hole eine zufällige Datei, wo dieser Aufgabentyp vorhanden ist
        'Schaue nach, welche bereits gespielt worden sind
        Dim Zufallsindex As Integer
        Dim NeueXML As String
        Dim Dateien_von_TypNr() As String
        Dim q_Laufanweisung As Integer
        'Diese Kollektion erlaubt ein bestimmtes Durchsuchen!
        Dim Liste_von_XML_Dateien As New Collection(Of String)
        'Zusätzlich wird eine Kollektion aufgebaut, die alle möglichen XML-Dateiinhalte speichert.
        Dim Eine_Dateizeile As String
        Dim Dateileser As StreamReader
        Dim Liste_Alle_XML_Dateien As New Collection(Of String)
        Dateileser = File.OpenText(Pfad_Benutzer & frm_main.Benutzername & "_exc.xml")
        Do
            Eine_Dateizeile = Trim(Dateileser.ReadLine)
            ' Left compares case-sensitively, so only entries starting with exactly Sub_ID are
            ' counted.
            If Left(Eine_Dateizeile, Len(Sub_ID)) = Sub_ID Then
                Liste_von_XML_Dateien.Add(Eine_Dateizeile)
            End If
        Loop Until Dateileser.EndOfStream
        Dateileser.Close()
        'Hole alle XML-Dateinamen des angegebenen Typs
        Dateien_von_TypNr = Directory.GetFiles(Pfad_XML, Sub_ID & "*")

        For q_Laufanweisung = 0 To Dateien_von_TypNr.Length - 1
            ' Keep only the part after the last backslash, e.g. "C:\x\data\xml\int01.xml" becomes
            ' "int01.xml", the form written to _exc.xml.
            Liste_Alle_XML_Dateien.Add(Path.GetFileName(Dateien_von_TypNr(q_Laufanweisung).Replace("\", Path.DirectorySeparatorChar)))
        Next q_Laufanweisung

        'Wähle eine neue zufällige Datei aus 
        Randomize()
        Dim Doppelt_geschützt As Integer = 0

        ' Every recorded entry of this type counts as played, so equal counts mean all files were
        ' used. This relies on the entries in _exc.xml matching the file names one to one.
        If Liste_von_XML_Dateien.Count = Liste_Alle_XML_Dateien.Count Then
            'Wenn alle Dateien bereits gespielt worden sind, dann wird irgend eine gezogen, um die Übung wieder spielbar zu machen.
            Zufallsindex = Zufall.Next(Liste_Alle_XML_Dateien.Count)
            Get_Aufgabe = Liste_Alle_XML_Dateien(Zufallsindex)
        Else
            Do
                Doppelt_geschützt += 1
                Zufallsindex = Zufall.Next(Liste_Alle_XML_Dateien.Count)
                NeueXML = Liste_Alle_XML_Dateien(Zufallsindex)
                'Ist das Beispiel bereits gelöst??
            Loop Until Not Liste_von_XML_Dateien.Contains(NeueXML) Or Doppelt_geschützt = 10000
            Get_Aufgabe = NeueXML

            'Zu erledigendes Beispiel in Benutzerdatei speichern
            Dim Daten As StreamWriter
            ' Only picks from the not-yet-played branch are recorded. When all are played nothing
            ' is appended, so the counts stay equal and later calls keep drawing from all files.
            Daten = File.AppendText(Pfad_Benutzer & frm_main.Benutzername & "_exc.xml")
            Daten.WriteLine(Get_Aufgabe)
            Daten.Close()
        End If

    End Function
#End Region

End Module
