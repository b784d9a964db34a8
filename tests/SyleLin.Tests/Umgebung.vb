Imports System.IO

''' <summary>
''' Sets the program up for a test as its start does: its folders point at a fresh temporary
''' folder, its data lies beside the tests, and a user is signed in.
''' </summary>
Module Umgebung
    ' Mono's finalizer lays out the ToolStripTextBox of a ctl_tonsatz that was never disposed, which
    ' throws on the finalizer thread and ends the test process. The sheets the program takes off
    ' frm_main are therefore disposed before the next test and when the process ends.
    Private ReadOnly Abgenommen As New List(Of Control)
    Private ReadOnly Beobachtet As New HashSet(Of frm_main)

    Private Sub Abgenommene_Freigeben()
        For Each c As Control In Abgenommen.ToArray()
            Try
                If c.Parent Is Nothing AndAlso Not c.IsDisposed Then c.Dispose()
            Catch
            End Try
        Next
        Abgenommen.Clear()
    End Sub

    Function Vorbereiten(Optional ByVal Benutzer As String = "anna") As String
        Abgenommene_Freigeben()
        If Beobachtet.Count = 0 Then AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Abgenommene_Freigeben()
        If Beobachtet.Add(Hauptfenster) Then AddHandler Hauptfenster.ControlRemoved, Sub(s, e) Abgenommen.Add(e.Control)
        Dim Ordner As String = Path.Combine(Path.GetTempPath(), "sylelin_" & Guid.NewGuid().ToString("N")) & "/"
        md_xml.Pfad_AppData = Ordner
        md_xml.Pfad_Benutzer = Ordner & "users/"
        md_xml.Pfad_TEMP = Ordner
        md_xml.Pfad_Programm = Path.GetDirectoryName(GetType(Umgebung).Assembly.Location) & "/"
        md_xml.Pfade_Überprüfen()
        md_xml.Create_New_User(Benutzer)
        Hauptfenster.Benutzername = Benutzer
        md_language.SpracheÄndern(0)
        Return Ordner
    End Function

    ReadOnly Property Hauptfenster As frm_main
        Get
            Return MyProject.Forms.frm_main
        End Get
    End Property

    ''' <summary>
    ''' Runs Aktion; every modal window it opens is handed to Gesehen and closed, so nothing waits
    ''' for a person. Returns the windows in the order they opened.
    ''' </summary>
    Function Mit_Dialogen(ByVal Aktion As Action, Optional ByVal Gesehen As Action(Of Form) = Nothing) As List(Of Form)
        Dim Fenster As New List(Of Form)
        Dim Uhr As New Timer With {.Interval = 50}
        AddHandler Uhr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                     If f.Modal AndAlso Not Fenster.Contains(f) Then
                                         Fenster.Add(f)
                                         If Gesehen IsNot Nothing Then Gesehen(f)
                                         f.Close()
                                     End If
                                 Next
                             End Sub
        Uhr.Start()
        Try
            Aktion()
        Finally
            Uhr.Stop()
            Uhr.Dispose()
        End Try
        Return Fenster
    End Function

    ''' <summary>Calls a private handler or routine of an object, as its event would.</summary>
    Function Aufrufen(ByVal Ziel As Object, ByVal Name As String, ParamArray ByVal Argumente() As Object) As Object
        Dim m = Ziel.GetType().GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
        Return m.Invoke(Ziel, Argumente)
    End Function

    Function Feld(ByVal Ziel As Object, ByVal Name As String) As Object
        Dim t As Type = If(TypeOf Ziel Is Type, DirectCast(Ziel, Type), Ziel.GetType())
        Dim f = t.GetField(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
        Return f.GetValue(If(TypeOf Ziel Is Type, Nothing, Ziel))
    End Function

    Sub Warten(ByVal Bedingung As Func(Of Boolean), Optional ByVal Millisekunden As Integer = 5000)
        Dim Ende As Date = Now.AddMilliseconds(Millisekunden)
        Do Until Bedingung() OrElse Now > Ende
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub
End Module
