' A start form that sets the interface language, translates its captions, runs the startup check,
' fades itself in and lists the users found as XML files in the user folder, opening the user
' dialog if there are none. Picking a user hands the name to frm_main, shows it, closes this form,
' then checks the serial number, with a demo dialog in demo mode.
Imports System.IO

Public Class frm_welcome
    Private Sub frm_welcome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If NURDEUTSCH = False Then
            Dim Sprache As String
            Dim s As String = Pfad_Benutzer & "common.xml"
            'Überprüfen, ob Common Datei existiert
            If File.Exists(s) = False Then
                Dim _File As StreamWriter
                ' Makes a common.xml that holds only an opening settings tag, so the file exists
                ' before Get_Setting is called.
                _File = File.CreateText(s)
                _File.WriteLine("<settings>")
                _File.Close()
            End If

            Sprache = Get_Setting(50, "lang").Trim
            'Prüfen, ob Spracheinstellung festgelegt wurde
            If Sprache = "fehler" Then
                'Wenn nicht, Sprache festlegen
                frm_sprache.ShowDialog()
                ' The language code comes from the dialog when no stored value is found.
                Sprache = frm_sprache.aus_sprache.ToString
            End If
            ' Val yields 0 for non-numeric text, so any value that is not a number selects
            ' language 0.
            Call SpracheÄndern(CInt(Val(Sprache)))

            'Sprachmenü einstellen
            If Sprache = "0" Then
                frm_main.DeutschToolStripMenuItem.Checked = True
                frm_main.EnglishToolStripMenuItem.Checked = False
            ElseIf Sprache = "1" Then
                frm_main.DeutschToolStripMenuItem.Checked = False
                frm_main.EnglishToolStripMenuItem.Checked = True
            End If

        Else
            Call SpracheÄndern(0)
            'alle Elemente zur Spracheinstellung verstecken
            frm_main.SpracheToolStripMenuItem.Visible = False
            frm_main.ToolStripMenuItem5.Visible = False

        End If
        If DEMOVERSION = True Then
            Label4.Text = "DEMOVERSION"
        End If


        Label2.Text = Übersetzen(1)
        Label1.Text = Übersetzen(2)
        Button1.Text = Übersetzen(3)
        Button2.Text = Übersetzen(4)

        Call STARTPRÜFUNG()
        Timer1.Enabled = True
        Timer1.Start()
        Load_Benutzer_Combo()
        If cbo_anmeldename.Items.Count > 0 Then
            cbo_anmeldename.SelectedIndex = 0
        Else
            ' TopMost is lowered so the modal dialog can sit above this form, and raised again
            ' afterwards.
            TopMost = False
            frm_benutzer.ShowDialog()
            TopMost = True
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'Neuen Benutzer anlegen
        TopMost = False
        frm_benutzer.ShowDialog()
        TopMost = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If cbo_anmeldename.Items.Count = 0 Then
            MsgBox("Sie müssen zuerst einen neuen Benutzer anlegen, um fortzufahren.", MsgBoxStyle.Information)
        Else
            frm_main.Benutzername = cbo_anmeldename.SelectedItem.ToString
            frm_main.Show()
            Me.Close()
            ' The serial check runs only after frm_main is shown and this form is closed.
            frm_main.Seriennummer_Prüfen()
            If DEMOVERSION = True Then
                frm_demo.ShowDialog()
            End If
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Opacity = Me.Opacity + 0.05

        ' Form.Opacity caps values above 1 at 1, so after the 0.05 steps this test becomes true
        ' and stops the fade.
        If Me.Opacity = 1 Then
            Timer1.Stop()
            Timer1.Enabled = False
        End If
    End Sub

    Sub Load_Benutzer_Combo()

        cbo_anmeldename.Items.Clear()
        Dim tFiles() As String = Directory.GetFiles(Pfad_Benutzer)
        If tFiles.Length = 0 Then Exit Sub
        Dim g As Integer = 0
        For g = 0 To tFiles.Length - 1
            tFiles(g) = Path.GetFileName(tFiles(g).Replace("\", Path.DirectorySeparatorChar))
            ' Keeps case-insensitive .xml names without "_exc", "_res" or "common"; "anna.xml"
            ' adds "anna", while "anna_res.xml" is skipped.
            If InStr(tFiles(g), "_exc") = 0 And InStr(tFiles(g), "_res") = 0 And Mid(LCase(tFiles(g)), (Len(tFiles(g)) - 3), 4) = ".xml" And InStr(tFiles(g), "common") = 0 Then
                cbo_anmeldename.Items.Add(Mid(tFiles(g), 1, Len(tFiles(g)) - 4))
            End If
        Next
    End Sub

    ''' <summary>
    ''' End stops the whole application at once.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        End
    End Sub
End Class
