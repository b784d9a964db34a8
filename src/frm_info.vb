' Fills an about dialog's caption and labels from the running assembly's metadata when the form
' loads, and closes the dialog from the OK handler.
#Region "Imports"

Imports System.Reflection
Imports System.Drawing
Imports System.Windows.Forms

#End Region

Public NotInheritable Class frm_info
#Region "Constructor"

    Private Sub frm_info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Assembly-Informationen auslesen und im Text der Label festhalten

        'Titel und Produktname
        Dim ApplicationTitle As String
        ' An empty assembly title falls back to the assembly name with any extension removed, so
        ' the caption still names the program.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        ' A title of MyApp gives the caption "Info MyApp".
        Me.Text = String.Format("Info {0}", ApplicationTitle)
        Me.LabelProductName.Text = My.Application.Info.ProductName

        'Versionsnummer
        Me.LabelVersion.Text = String.Format("Version {0}", _
         My.Application.Info.Version.ToString)

        'Copyright
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
    End Sub

#End Region
#Region "Button OK: Close Form"

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

#End Region
End Class
