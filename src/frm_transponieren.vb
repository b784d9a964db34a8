''' <summary>
''' Chooses a source and a target key for transposition, each either fixed at 0 or drawn at random,
''' and makes sure the two differ. It can store these choices under settings group 17, writes the
''' result into frm_main.var_Transponieren and then calls Transponieren_Vorbereiten. On load it
''' restores the radio buttons and check boxes from the same settings keys.
''' </summary>
Public Class frm_transponieren

    Private Sub btn_starten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_starten.Click
        Dim Ausgangston As Integer
        Dim Zielton As Integer

        Dim randomTonleiter As New Random
        Randomize()

        ' With both fixed choices selected, source and target would both be 0 and could never
        ' differ, so the dialog refuses to start.
        If RadioButton1.Checked = True And RadioButton4.Checked = True Then
            MsgBox(Übersetzen(19), MsgBoxStyle.Information, Text)
            Exit Sub
        ElseIf RadioButton1.Checked = True Then
            Ausgangston = 0
        Else
            If CheckBox1.Checked = True Then
                ' Random.Next excludes its upper bound, so this draws from -2 to 2, and the wider
                ' draw below covers -7 to 4.
                Ausgangston = randomTonleiter.Next(-2, 3)
            Else
                Ausgangston = randomTonleiter.Next(-7, 5)
            End If
        End If
        ' Redraws the target until it differs from the source. With a fixed target, the source is
        ' redrawn instead.
        Do
            ' With a fixed target the source cannot also be fixed, because that case was rejected
            ' above, so redrawing the source always ends the loop.
            If RadioButton4.Checked = True Then
                Zielton = 0
                If Ausgangston = Zielton Then Ausgangston = If(CheckBox1.Checked = True, randomTonleiter.Next(-2, 3), randomTonleiter.Next(-7, 5))
            Else
                If CheckBox1.Checked = True Then
                    Zielton = randomTonleiter.Next(-2, 3)
                Else
                    Zielton = randomTonleiter.Next(-7, 5)
                End If
            End If
        Loop Until Ausgangston <> Zielton


        ' Radio choices are saved as "0" or "1"; the check boxes are saved as Boolean.ToString,
        ' which gives "True" or "False".
        If chk_einstellungen_merken.Checked = True Then
            If RadioButton1.Checked = True Then
                Put_Setting(17, "at", "0")
            Else
                Put_Setting(17, "at", "1")
            End If

            If RadioButton4.Checked = True Then
                Put_Setting(17, "zt", "0")
            Else
                Put_Setting(17, "zt", "1")
            End If

            Put_Setting(17, "vz", CheckBox1.Checked.ToString)

            Put_Setting(17, "vzs", chk_vorzeichen.Checked.ToString)

        End If

        ' These values are set before Transponieren_Vorbereiten is called, so they are already in
        ' place when it runs.
        frm_main.var_Transponieren.Ausgangstonart = Ausgangston
        frm_main.var_Transponieren.Zieltonart = Zielton
        frm_main.var_Transponieren.Vorzeichen_Manuell = chk_vorzeichen.Checked

        Restore_Panel_Locations()

        Call Transponieren_Vorbereiten()

        Me.Close()

    End Sub

    Private Sub frm_transponieren_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Sprache laden...
        Me.Text = Übersetzen(10)
        GroupBox1.Text = Übersetzen(11)
        GroupBox2.Text = Übersetzen(12)
        GroupBox3.Text = Übersetzen(13)
        RadioButton1.Text = Übersetzen(14)
        RadioButton2.Text = Übersetzen(15)
        ' Both groups offer the same two choices, so matching buttons share a caption.
        RadioButton3.Text = Übersetzen(15)
        RadioButton4.Text = Übersetzen(14)
        CheckBox1.Text = Übersetzen(16)
        chk_vorzeichen.Text = Übersetzen(17)
        chk_einstellungen_merken.Text = Übersetzen(18)

        ' Any value other than "1", including an absent setting, selects the fixed option.
        If Get_Setting(17, "at") = "1" Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If

        If Get_Setting(17, "zt") = "1" Then
            RadioButton3.Checked = True
        Else
            RadioButton4.Checked = True
        End If

        If Get_Setting(17, "vz") <> "fehler" Then
            ' The stored "True" or "False" text is converted implicitly to Boolean, and the value
            ' "fehler" is skipped.
            CheckBox1.Checked = Get_Setting(17, "vz")
        End If

        If Get_Setting(17, "vzs") <> "fehler" Then
            chk_vorzeichen.Checked = Get_Setting(17, "vzs")
        End If

    End Sub

End Class
