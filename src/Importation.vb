''' <summary>
''' The import form: the fields of a found album, each with the check box that keeps it.
''' </summary>
Public Class Importation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are created by Champ through its ByRef argument, so the constructor must run before
    ''' any of them is used.
    ''' </summary>
    Friend TxtAuteur, TxtTitre, txtgenre, TextLabel, TextSupport, TextParution, TextPrix, TextURL, TextISBN, txtnbDisques, TextBoxNbTitres As TextBox
    Friend CheckAuteur, CheckTitre, CheckGenre, CheckLabel, CheckSupport, CheckDateParution, CheckPrix, CheckLien, CheckISBN, ChecknbDisques, CheckNbTitres As CheckBox
    ''' <summary>
    ''' The picture and its box sit at x=480, right of the 330-wide text boxes that end at x=465.
    ''' </summary>
    Friend CheckImage As New CheckBox With {.Location = New Point(480, 10), .Text = "Pochette"}
    Friend PictureBoxLivre As New PictureBox With {.Location = New Point(480, 35), .Size = New Size(150, 150), .SizeMode = PictureBoxSizeMode.Zoom, .BorderStyle = BorderStyle.FixedSingle}
    Friend DataGridView1 As New DataGridView With {.Location = New Point(10, 325), .Size = New Size(640, 220), .AllowUserToAddRows = False, .RowHeadersVisible = False}
    ''' <summary>
    ''' This counts the rows Champ has placed. Each call takes the next 28-pixel row.
    ''' </summary>
    Private NbChamps As Integer

    Public Sub New()
        Me.Text = "Importation"
        Me.ClientSize = New Size(660, 555)
        Me.StartPosition = FormStartPosition.CenterParent
        ' The call order sets the vertical order. Eleven rows reach y=290, above the grid at
        ' y=325.
        TxtAuteur = Champ("Auteur", CheckAuteur, 100)
        TxtTitre = Champ("Titre", CheckTitre, 150)
        txtgenre = Champ("Genre", CheckGenre, 50)
        TextLabel = Champ("Label", CheckLabel, 50)
        TextSupport = Champ("Support", CheckSupport, 30)
        TextParution = Champ("Année", CheckDateParution, 4)
        TextPrix = Champ("Prix", CheckPrix, 10)
        TextURL = Champ("Lien", CheckLien, 255)
        TextISBN = Champ("Code-barres", CheckISBN, 20)
        txtnbDisques = Champ("Disques", ChecknbDisques, 3)
        TextBoxNbTitres = Champ("Titres", CheckNbTitres, 4)
        ' Column 0 is a check-box column so that Rows.Add can pass True for a kept track.
        DataGridView1.Columns.Add(New DataGridViewCheckBoxColumn With {.HeaderText = "", .Width = 30})
        DataGridView1.Columns.Add("Disque", "Disque")
        DataGridView1.Columns.Add("Piste", "Piste")
        DataGridView1.Columns.Add("Titre", "Titre")
        DataGridView1.Columns.Add("Durée", "Durée")
        ' Column 3, the title, takes the width left over by the other columns.
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' Champ has already added the labelled fields. This adds only the right-hand picture and
        ' the grid.
        Me.Controls.AddRange(New Control() {CheckImage, PictureBoxLivre, DataGridView1})
    End Sub

    Private Function Champ(ByVal Libelle As String, ByRef Coche As CheckBox, ByVal Longueur As Integer) As TextBox
        ' The third call sees NbChamps=2 and places its row at 10+2*28=66.
        Dim Haut As Integer = 10 + NbChamps * 28
        NbChamps += 1
        Coche = New CheckBox With {.Location = New Point(10, Haut), .Width = 20}
        Dim Texte As New TextBox With {.Location = New Point(135, Haut), .Width = 330, .MaxLength = Longueur}
        ' The label is moved down 3 pixels to line its text up with the box beside it.
        Me.Controls.AddRange(New Control() {Coche, New Label With {.Text = Libelle, .Location = New Point(32, Haut + 3), .Width = 100}, Texte})
        Return Texte
    End Function

    ''' <summary>
    ''' Empties and unchecks every field, clears the picture and the track rows.
    ''' </summary>
    Public Sub Reset_Champs()
        ' Only direct children are visited, which is enough here because every field is added
        ' straight to the form. CheckImage is cleared too.
        For Each Controle As Control In Me.Controls
            If TypeOf Controle Is TextBox Then Controle.Text = ""
            If TypeOf Controle Is CheckBox Then CType(Controle, CheckBox).Checked = False
        Next
        PictureBoxLivre.Image = Nothing
        ' This removes the track rows, which Requete_finale_DISCOG refills on each import.
        DataGridView1.Rows.Clear()
    End Sub

End Class
