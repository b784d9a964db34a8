' Joins a product key typed into five boxes and stores it. Focus moves on automatically as each
' box reaches its expected length: 5, then 4, 4, 4 and 4. On confirm, the joined key is passed to
' Check_Serial, and only an accepted key is saved under the current user's Software\SyleLin
' registry key before the form closes. All captions are set from Übersetzen at load.
Imports Microsoft.Win32

Public Class frm_cdkey
    Private Sub txt_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_1.TextChanged
        ' The check is exact equality, so pasting more than 5 characters at once does not move
        ' focus on.
        If txt_1.Text.Length = 5 Then
            txt_2.Focus()
        End If
    End Sub

    Private Sub txt_2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_2.TextChanged
        If txt_2.Text.Length = 4 Then
            txt_3.Focus()
        End If
    End Sub

    Private Sub txt_3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_3.TextChanged
        If txt_3.Text.Length = 4 Then
            txt_4.Focus()
        End If
    End Sub

    Private Sub txt_4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_4.TextChanged
        If txt_4.Text.Length = 4 Then
            txt_5.Focus()
        End If
    End Sub

    Private Sub txt_5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_5.TextChanged
        If txt_5.Text.Length = 4 Then
            Button1.Focus()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' End stops the whole application at once, not just this form, and skips normal form
        ' closing.
        If MsgBox(Übersetzen(192), MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
            End
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The parts are joined with hyphens, so boxes holding ABCDE, 1111, 2222, 3333 and 4444
        ' give "ABCDE-1111-2222-3333-4444".
        Dim Serial As String = txt_1.Text & "-" & txt_2.Text & "-" & txt_3.Text & "-" & txt_4.Text & "-" & txt_5.Text
        If Check_Serial(Serial) = False Then
            MsgBox(Übersetzen(193), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim regKey As Microsoft.Win32.RegistryKey
        ' The key is opened writable; if it is missing, CreateSubKey makes it so that SetValue has
        ' a target.
        regKey = Registry.CurrentUser.OpenSubKey("Software\SyleLin", True)
        If IsNothing(regKey) Then
            regKey = Registry.CurrentUser.CreateSubKey("Software\SyleLin")
        End If
        ' This runs only after Check_Serial accepts the key, and it replaces any Serial value
        ' already stored.
        regKey.SetValue("Serial", Serial, Microsoft.Win32.RegistryValueKind.String)

        MsgBox(Übersetzen(194), MsgBoxStyle.Information)
        Close()
    End Sub

    Private Sub frm_cdkey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = Übersetzen(188)
        Label2.Text = Übersetzen(189)
        Me.Text = Übersetzen(187)
        Button2.Text = Übersetzen(191)
        Button1.Text = Übersetzen(190)
    End Sub
End Class
