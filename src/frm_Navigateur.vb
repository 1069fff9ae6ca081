''' <summary>
''' The program's browser form: it opens ADRESSE_A_LANCER when it loads.
''' </summary>
Public Class frm_Navigateur
    Inherits System.Windows.Forms.Form

    Public ADRESSE_A_LANCER As String
    Friend WithEvents WebBrowser1 As New WebBrowser With {.Dock = DockStyle.Fill}

    Public Sub New()
        Me.Text = "Navigateur"
        Me.ClientSize = New Size(1000, 700)
        Me.Controls.Add(WebBrowser1)
    End Sub

    Private Sub frm_Navigateur_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate(ADRESSE_A_LANCER)
    End Sub

End Class
