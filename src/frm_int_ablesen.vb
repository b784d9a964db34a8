''' <summary>
''' Dialog that sets up an interval-reading exercise: the user picks a count, one of three kinds and
''' any of ten intervals. On start, the choices are validated and written into
''' frm_main.var_Int_Ablesen. They are optionally saved under settings section 7, and
''' md_int_ablesen.Int_Ablesen_Vorbereiten is then called after the dialog closes. On load, captions
''' come from Übersetzen, the dialog is centred over frm_main, and the saved section 7 values are
''' restored. A returned "fehler" is treated as "nothing saved" and replaced by defaults.
''' </summary>
Public Class frm_int_ablesen

    ''' <summary>
    ''' Validation and writing are interleaved. If the empty-selection check exits, Anzahl, Art and
    ''' a fresh empty Auswahl are already stored in frm_main.var_Int_Ablesen.
    ''' </summary>
    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        If cbo_anzahl_intervalle.SelectedIndex = -1 Then 'Überprüfen, ob eine Anzahl angegeben wurde
            MsgBox(Übersetzen(122), MsgBoxStyle.Information, Übersetzen(128))
            Exit Sub
        End If
        ' Anzahl is parsed from the selected item's text. The remembered setting stores the
        ' SelectedIndex instead.
        frm_main.var_Int_Ablesen.Anzahl = Val(cbo_anzahl_intervalle.SelectedItem)

        ' The Art code is 0 for the first radio button, 1 for the second and 2 when neither is
        ' checked, which means RadioButton1. Load reads the same codes back from "rein".
        If rdb_reine_intervalle.Checked = True Then 'Welche Art von Intervallen gefragt ist
            frm_main.var_Int_Ablesen.Art = 0
        ElseIf rdb_alle_intervalle.Checked = True Then
            frm_main.var_Int_Ablesen.Art = 1
        Else
            frm_main.var_Int_Ablesen.Art = 2
        End If

        ' A new Collection is created on every start so earlier picks don't carry over. It holds
        ' zero-based indices in ascending order, so int_1 maps to 0 and int_10 maps to 9.
        frm_main.var_Int_Ablesen.Auswahl = New Collection 'Überprüfen, welche Intervalle angegeben wurden
        If int_1.Checked = True Then
            frm_main.var_Int_Ablesen.Auswahl.Add(0)
        End If
        If int_2.Checked = True Then
            frm_main.var_Int_Ablesen.Auswahl.Add(1)
        End If
        If int_3.Checked = True Then
            frm_main.var_Int_Ablesen.Auswahl.Add(2)
        End If
        If int_4.Checked = True Then
            frm_main.var_Int_Ablesen.Auswahl.Add(3)
        End If
        If int_5.Checked = True Then
            frm_main.var_Int_Ablesen.Auswahl.Add(4)
        End If
        If int_6.Checked = True Then
            frm_main.var_Int_Ablesen.Auswahl.Add(5)
        End If
        If int_7.Checked = True Then
            frm_main.var_Int_Ablesen.Auswahl.Add(6)
        End If
        If int_8.Checked = True Then
            frm_main.var_Int_Ablesen.Auswahl.Add(7)
        End If
        If int_9.Checked = True Then
            frm_main.var_Int_Ablesen.Auswahl.Add(8)
        End If
        If int_10.Checked = True Then
            frm_main.var_Int_Ablesen.Auswahl.Add(9)
        End If

        If frm_main.var_Int_Ablesen.Auswahl.Count = 0 Then 'Überprüfen ob mindestens ein Intervall angegeben wurde
            MsgBox(Übersetzen(123), MsgBoxStyle.Information, Übersetzen(128))
            Exit Sub
        End If

        ' This runs only once both checks have passed, so a rejected start leaves the panel
        ' positions untouched.
        Call Restore_Panel_Locations() 'Positionen der Notenpanels auf Standardwerte zurücksetzen

        If chk_einstellungen_merken.Checked = True Then 'Einstellungen merken
            ' The index is stored rather than the value, because Load assigns it straight back to
            ' SelectedIndex.
            Call Put_Setting(7, "anzahl", cbo_anzahl_intervalle.SelectedIndex)

            ' The saved list uses one-based numbers, unlike the zero-based Auswahl. For example,
            ' with int_2 and int_5 checked the text builds to "2,5," and is trimmed to "2,5"
            ' below.
            Dim string1 As String = ""
            If int_1.Checked = True Then
                string1 = string1 & "1,"
            End If
            If int_2.Checked = True Then
                string1 = string1 & "2,"
            End If
            If int_3.Checked = True Then
                string1 = string1 & "3,"
            End If
            If int_4.Checked = True Then
                string1 = string1 & "4,"
            End If
            If int_5.Checked = True Then
                string1 = string1 & "5,"
            End If
            If int_6.Checked = True Then
                string1 = string1 & "6,"
            End If
            If int_7.Checked = True Then
                string1 = string1 & "7,"
            End If
            If int_8.Checked = True Then
                string1 = string1 & "8,"
            End If
            If int_9.Checked = True Then
                string1 = string1 & "9,"
            End If
            If int_10.Checked = True Then
                string1 = string1 & "10,"
            End If

            If Len(string1) > 0 Then
                string1 = Mid(string1, 1, Len(string1) - 1)
            End If
            Call Put_Setting(7, "auswahl", string1)

            ' Art is saved as the text "0", "1" or "2", which is exactly what Load compares
            ' against.
            Call Put_Setting(7, "rein", frm_main.var_Int_Ablesen.Art.ToString)
        End If

        ' The preparation step gets nothing from this form; it works only from what was copied
        ' into frm_main.var_Int_Ablesen above.
        Me.Close()
        md_int_ablesen.Int_Ablesen_Vorbereiten()
    End Sub

    ''' <summary>
    ''' This only checks boxes. No handler here clears them again.
    ''' </summary>
    Private Sub btn_alle_auswählen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_alle_auswählen.Click
        'Hier werden alle Intervall angeklickt
        int_1.Checked = True
        int_2.Checked = True
        int_3.Checked = True
        int_4.Checked = True
        int_5.Checked = True
        int_6.Checked = True
        int_7.Checked = True
        int_8.Checked = True
        int_9.Checked = True
        int_10.Checked = True
    End Sub

    ''' <summary>
    ''' When no count is saved, SelectedIndex falls back to 4.
    ''' </summary>
    Private Sub frm_int_ablesen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Übersetzen(128)
        Me.GroupBox1.Text = Übersetzen(41)
        Me.Label1.Text = Übersetzen(71)
        Me.GroupBox2.Text = Übersetzen(95)
        Me.int_1.Text = Übersetzen(96)
        Me.int_2.Text = Übersetzen(97)
        Me.int_3.Text = Übersetzen(98)
        Me.int_4.Text = Übersetzen(99)
        Me.int_5.Text = Übersetzen(100)
        Me.int_6.Text = Übersetzen(101)
        Me.int_7.Text = Übersetzen(102)
        Me.int_8.Text = Übersetzen(103)
        Me.int_9.Text = Übersetzen(104)
        Me.int_10.Text = Übersetzen(105)
        Me.btn_alle_auswählen.Text = Übersetzen(106)
        Me.rdb_reine_intervalle.Text = Übersetzen(107)
        Me.rdb_alle_intervalle.Text = Übersetzen(108)
        Me.RadioButton1.Text = Übersetzen(121)
        Me.chk_einstellungen_merken.Text = Übersetzen(18)
        Me.btn_starten.Text = Übersetzen(30)

        ' The centre is found with integer division. For example, a 800-wide main form and a
        ' 400-wide dialog give an X offset of (800 − 400) \ 2 = 200.
        Me.Location = New Point(frm_main.Location.X + ((frm_main.Width - Me.Width) \ 2), frm_main.Location.Y + ((frm_main.Height - Me.Height) \ 2)) 'Form so positionieren, dass es ungefähr im Zentrum des Fensters ist

        'Überpürfen ob bereits Einstellungen aus der Programmdatei geladen werden können
        If Get_Setting(7, "anzahl") = "fehler" Then
            'Keine Einstellungen vorhanden
            Me.cbo_anzahl_intervalle.SelectedIndex = 4
        Else
            'Einstellungen laden
            Me.cbo_anzahl_intervalle.SelectedIndex = Val(Get_Setting(7, "anzahl"))
        End If
        ' With no saved list, every box is cleared. Otherwise the comma list written by
        ' btn_starten is matched token by token as whole strings, so "10" checks only int_10 and
        ' never int_1. Unknown tokens are ignored, and boxes absent from the list keep their
        ' designer state.
        If Get_Setting(7, "auswahl") = "fehler" Then
            Me.int_1.Checked = False
            Me.int_2.Checked = False
            Me.int_3.Checked = False
            Me.int_4.Checked = False
            Me.int_5.Checked = False
            Me.int_6.Checked = False
            Me.int_7.Checked = False
            Me.int_8.Checked = False
            Me.int_9.Checked = False
            Me.int_10.Checked = False
        Else
            Dim einstellung() As String = Get_Setting(7, "auswahl").Split(",")
            Dim int As Integer = 0
            If einstellung.Length > 0 Then
                For int = 0 To einstellung.Length - 1
                    If einstellung(int) = "1" Then
                        Me.int_1.Checked = True
                    End If
                    If einstellung(int) = "2" Then
                        Me.int_2.Checked = True
                    End If
                    If einstellung(int) = "3" Then
                        Me.int_3.Checked = True
                    End If
                    If einstellung(int) = "4" Then
                        Me.int_4.Checked = True
                    End If
                    If einstellung(int) = "5" Then
                        Me.int_5.Checked = True
                    End If
                    If einstellung(int) = "6" Then
                        Me.int_6.Checked = True
                    End If
                    If einstellung(int) = "7" Then
                        Me.int_7.Checked = True
                    End If
                    If einstellung(int) = "8" Then
                        Me.int_8.Checked = True
                    End If
                    If einstellung(int) = "9" Then
                        Me.int_9.Checked = True
                    End If
                    If einstellung(int) = "10" Then
                        Me.int_10.Checked = True
                    End If
                Next
            End If

        End If
        ' A missing value or "0" selects the first radio button and "1" selects the second. Any
        ' other value selects RadioButton1, matching Art code 2.
        If Get_Setting(7, "rein") = "fehler" Then
            Me.rdb_reine_intervalle.Checked = True
        ElseIf Get_Setting(7, "rein") = "0" Then
            Me.rdb_reine_intervalle.Checked = True
        ElseIf Get_Setting(7, "rein") = "1" Then
            Me.rdb_alle_intervalle.Checked = True
        Else
            Me.RadioButton1.Checked = True
        End If
    End Sub
End Class
