' Runs an album search from the artist, title and year fields through the DTOD helper, fills the
' grid with the matches, and passes the chosen row's index to Requete_finale_DISCOG.
' OkBouton_Click first raises two usage counters, and can refuse the search once they pass fixed
' limits. It then builds the query, reads each result's title, URL, format and thumbnail, and logs
' the outcome through EnvoyerPHP_EAN. FILM_CHOISI, routine_en_cours and AUTORISER_CLEAR_SUR_FOCUS
' are shared by the search, the grid handlers and the focus handler. Together they allow only one
' pick per search and decide when the fields may be cleared. ChoixSite_Load must run before any
' search, because it creates the DTOD instance and starts the spinner animation.
Imports System.Math

Imports System.Timers
Imports CollecDATA
Partial Public Class ChoixSite
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Created in ChoixSite_Load; it runs the search, converts the format field and downloads the
    ''' thumbnails.
    ''' </summary>
    Private dtods As DTOD
    ''' <summary>
    ''' Late-bound list of results from the last search; items are indexed by position and then by
    ''' key, such as "title" or "uri".
    ''' </summary>
    Private albums
    ''' <summary>
    ''' The spinner image taken from PictureBox6 at load; ImageAnimator advances its frames and
    ''' PictureBox6_Paint draws them.
    ''' </summary>
    Private anim As Bitmap
    ''' <summary>
    ''' Set once a row has been picked, or when a single result is picked automatically; the grid
    ''' handlers then ignore further picks until OkBouton_Click clears it.
    ''' </summary>
    Public FILM_CHOISI As Boolean
''' <summary>
''' Set to True only after a failed or empty search, so that the next focus on the artist box clears
''' the form once.
''' </summary>
Public AUTORISER_CLEAR_SUR_FOCUS
Public LANCEMENT_EN_COURS As Boolean
Public NL_TODAY As Integer
''' <summary>
''' True while a search runs; because DoEvents lets other events run meanwhile, it stops the
''' artist-box focus handler from resetting the fields mid-search.
''' </summary>
Private routine_en_cours As Boolean
    ''' <summary>
    ''' Appended as the last field of every log detail sent from this form.
    ''' </summary>
    Public FLAG_EVAL As String
    ''' <summary>
    ''' Once True, the typing tip is not shown again for the life of this form instance.
    ''' </summary>
    Public SHOW_ASTUCE As Boolean
    Public NL_GLOBAL As Integer

    Friend WithEvents TextBoxAnnee As System.Windows.Forms.TextBox
    Friend WithEvents OkBouton As System.Windows.Forms.Button
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents lbresult As System.Windows.Forms.Label
    Friend WithEvents ButtonAide_TMDb As System.Windows.Forms.Button
    Friend WithEvents PictureBoxPellicule As System.Windows.Forms.PictureBox
    Private WithEvents DataGridView1 As DataGridView
    Friend WithEvents TextBoxAlbum As TextBox
    Friend WithEvents TextBoxArtiste As TextBox
    Friend WithEvents NbMaxiResults As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBoxEan As TextBox
    Friend WithEvents Label9 As Label
    ''' <summary>
    ''' Holds the 1-based position of the result in albums, not the row number, so rows skipped in
    ''' the loop do not shift the index passed on.
    ''' </summary>
    Friend WithEvents Seq As DataGridViewTextBoxColumn
    Friend WithEvents Image As DataGridViewImageColumn

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' When the connector string contains that marker, the browser is not opened and only a
        ' message is shown.
        If Accueil.CHAINE_CONNECTEUR.Contains("apple") Then
            MsgBox("connecteur suspendu")
        Else
            ' Any previous browser form is disposed and replaced; ShowDialog blocks, so this form
            ' closes only after the browser is closed.
            Accueil.FrmNAV.Dispose()
            Accueil.FrmNAV = New frm_Navigateur
            Accueil.FrmNAV.ADRESSE_A_LANCER = "https://music.apple.com/fr/browse"
            Accueil.FrmNAV.ShowDialog()
            Me.Close()
        End If
    End Sub

    Private Sub ButtonAide_Click(sender As Object, e As EventArgs) Handles ButtonAide.Click, ButtonAide_TMDb.Click
        Help.ShowHelp(Me, "Aide-Ma-CdthequePro.chm", HelpNavigator.Topic, "html/ImportInternet.htm")
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Help.ShowHelp(Me, "Aide-Ma-CdthequePro.chm", HelpNavigator.Topic, "html/ImportInternet.htm")
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click, Button8.Click
        Me.Close()
    End Sub

    Private Sub OkBouton_Click(sender As Object, e As EventArgs) Handles OkBouton.Click
        ' Both counters are raised before any other check, so every click counts, even one that
        ' later exits on empty fields or no connection.
        NL_GLOBAL = CInt(Val(Accueil.readcleglo()) + 1)
        Accueil.savcleglo(Trim(NL_GLOBAL.ToString()))
        NL_TODAY = CInt(Val(GetSetting("pctd", "ListItem", "NBL", "0")) + 1)
        SaveSetting("pctd", "ListItem", "NBL", Trim(NL_TODAY.ToString()))
        Dim NbMaxi, Requete, Artiste, TitreAlbum, UrlAlbum, Titre As String
        Dim i As Integer
        ' The hard limit applies to every user: with a stored NBL of "998", NL_TODAY becomes 999
        ' and the search is refused.
        If NL_TODAY > 998 Then
            lbresult.Text = Accueil.PrintSc("yX fbigqX ainnl^_`èl^ `c 600 f`gikpq ^ égé Xnmagkg\")
            Accueil.EnvoyerPHP2("DIS-MAXI1000", CStr(Accueil.VCOMP))
        Else
            ' The lower limits apply only when VCOMP is false or the main window title holds the
            ' given marker; for example, a stored NBL of "50" gives 51, which is refused.
            If Not Accueil.VCOMP Or Accueil.Text.Contains(Accueil.PrintSc("Tkc")) Then
                If NL_TODAY > 50 Then
                    lbresult.Text = Accueil.PrintSc("I\llemk W\ xéfk : j^ _`gbpc gbllg]jfèe\ [ émé ]rqX`hma")
                    Accueil.EnvoyerPHP2("DIS-MAXI50", CStr(Accueil.VCOMP))
                    Exit Sub
                End If
                If NL_GLOBAL > 398 Then
                    lbresult.Text = Accueil.PrintSc("I\llemk W\ xéfk - JfV\h\a cuc`lé^")
                    Accueil.EnvoyerPHP2("DIS-MAXI400", CStr(Accueil.VCOMP))
                    Exit Sub
                End If
            End If
            ' At least the artist or the album must hold text; the year alone does not start a
            ' search.
            If Trim(TextBoxArtiste.Text) = "" And Trim(TextBoxAlbum.Text) = "" Then Exit Sub
            If Not Accueil.IsConnectedToInternet() Then
                MsgBox("Veuillez vous connecter à Internet", MsgBoxStyle.Information, "Pas de connexion")
            Else
                FILM_CHOISI = False
                routine_en_cours = True
                AUTORISER_CLEAR_SUR_FOCUS = False
                lbresult.Text = ""
                PictureBox6.Visible = True
                DataGridView1.Rows.Clear()
                lbresult.Visible = False
                Cursor.Current = Cursors.WaitCursor
                ' The search below runs on the UI thread, so DoEvents is what lets the spinner and
                ' the cleared grid repaint first.
                Application.DoEvents()
                NbMaxi = Trim(NbMaxiResults.Value.ToString())
                PictureBox6.Visible = True
                Application.DoEvents()
                DataGridView1.Rows.Clear()
                PictureBoxPellicule.Visible = False
                dtods.NB_REQUETES = 0
                ' Example: artist "Abba", album "Gold" and 20 results give
                ' "type=release_title&artist=Abba&title=Gold&per_page=20"; each value is trimmed
                ' and URL-escaped.
                Requete = "type=release_title"
                If TextBoxArtiste.Text <> "" Then Requete = Requete & "&artist=" & Uri.EscapeDataString(Trim(TextBoxArtiste.Text))
                If TextBoxAlbum.Text <> "" Then Requete = Requete & "&title=" & Uri.EscapeDataString(Trim(TextBoxAlbum.Text))
                If TextBoxAnnee.Text <> "" Then Requete = Requete & "&year=" & Uri.EscapeDataString(Trim(TextBoxAnnee.Text))
                Requete = Requete & "&per_page=" & NbMaxi
                Application.DoEvents()
                Dim Pochette As System.Drawing.Image
                Dim NbTrouves As Integer
                Try
                    albums = dtods.getAlbumOrArtist(Requete)
                Catch ex As Exception
                    lbresult.Text = "Recherche temporairement impossible"
                    lbresult.Visible = True
                    PictureBox6.Visible = False
                    AUTORISER_CLEAR_SUR_FOCUS = True
                    routine_en_cours = False
                    TextBoxEan.Enabled = True
                    TextBoxEan.Focus()
                    LANCEMENT_EN_COURS = False
                    EnvoyerPHP_EAN("PAS_TROUVE_PB_TOKEN_DSCOG?", Accueil.getOSPlatForm(), TextBoxArtiste.Text & "|" & TextBoxAlbum.Text & "|" & TextBoxAnnee.Text & "|" & FLAG_EVAL)
                    Exit Sub
                End Try
                Application.DoEvents()
                Titre = ""
                NbTrouves = 0
                ' The loop relies on i starting at 0, its default; it walks every returned item,
                ' including the ones it does not display.
                While i < albums.Count
                    ' When the fourth item is reached, the result-count controls are hidden;
                    ' Reset_Champs shows them again.
                    If i = 3 Then
                        Label3.Visible = False
                        Label9.Visible = False
                        NbMaxiResults.Visible = False
                        ButtonAide_TMDb.Visible = False
                    End If
                    Dim UrlBase, UrlDetail, FormatDisque As String
                    Try
                        ' A missing master_url falls back to resource_url; if both are missing,
                        ' the URL stays empty.
                        UrlAlbum = CStr(albums.Item(i)("master_url"))
                    Catch ex As Exception
                        UrlAlbum = ""
                    End Try
                    If UrlAlbum = "" Then
                        Try
                            UrlAlbum = CStr(albums.Item(i)("resource_url"))
                        Catch ex As Exception
                            UrlAlbum = ""
                        End Try
                    End If
                    Titre = CStr(albums.Item(i)("title"))
                    ' Asterisks are removed before the title is split into artist and album at its
                    ' first " - ".
                    Titre = Titre.Replace("*", "")
                    TitreAlbum = RecupererTitreAlbumFromTitre(Titre, UrlAlbum)
                    Artiste = RecupererArtisteFromTitre(Titre, UrlAlbum, TitreAlbum)
                    UrlBase = Accueil.PrintSc("[knio://utj.[cl_mdf.Zif/")
                    UrlDetail = CStr(UrlBase & albums.Item(i)("uri"))
                    FormatDisque = dtods.GetTableToText(Convert.ToString(albums.Item(i)("format")))
                    Pochette = dtods.GetImageFromUrl(CStr(albums.Item(i)("thumb")))
                    ' Items whose country is "Japan" are not added, but i still advances: if item
                    ' 2 is skipped, item 3 shows Seq "3", and picking it passes "2".
                    If albums.Item(i)("country") <> "Japan" Then
                        DataGridView1.Rows.Add((i + 1).ToString(), Pochette, Artiste, TitreAlbum, albums.Item(i)("year"), FormatDisque)
                        Application.DoEvents()
                        NbTrouves += 1
                    End If
                    i += 1
                End While
                PictureBox6.Visible = False
                lbresult.Visible = True
                ' NbTrouves counts only the rows actually shown, so a search that returned only
                ' skipped items is handled as no result.
                If NbTrouves > 0 Then
                    If NbTrouves = 1 Then
                        EnvoyerPHP_EAN("1_ALBUM", "DSCOG", Titre & "|" & FLAG_EVAL)
                        FILM_CHOISI = True
                        lbresult.Text = "1 album"
                        ' With one row shown, it is the current row and is sent on without a
                        ' click; setting FILM_CHOISI first blocks a second pick.
                        Me.Requete_finale_DISCOG((DataGridView1.CurrentRow.Cells("Seq").Value - 1).ToString())
                    Else
                        lbresult.Text = NbTrouves.ToString() & " albums, double-cliquez sur l'album de votre choix"
                        EnvoyerPHP_EAN(NbTrouves.ToString() & " ALBUMS", "DSCOG", TextBoxArtiste.Text & "|" & TextBoxAlbum.Text & "|" & TextBoxAnnee.Text & "|" & FLAG_EVAL)
                    End If
                Else
                    lbresult.Text = "Pas de résultat (vérifiez s'il ne s'agit pas d'une erreur de frappe)"
                    If Accueil.ORIGINE_MENU_CONTEXTUEL = False Then
                        If SHOW_ASTUCE = False Then
                            ' The tip appears only outside context-menu launches, while the
                            ' counted Monnaie records are fewer than 100, and when a field is
                            ' longer than 14 characters; the album field is checked first.
                            If Accueil.MonnaieTableAdapter.CountDeMonnaie().Value < 100 Then
                                If TextBoxAlbum.Text.Length > 14 Then
                                    MsgBox("Pour limiter le risque d’erreur de frappe, entrer seulement le début du nom de l'album, ou un mot caractéristique du titre.", MsgBoxStyle.OkOnly, "ASTUCE")
                                    SHOW_ASTUCE = True
                                Else
                                    If TextBoxArtiste.Text.Length > 14 Then
                                        MsgBox("Pour limiter les risques d’erreur, entrer seulement le début du nom de l'artiste", MsgBoxStyle.OkOnly, "ASTUCE")
                                        SHOW_ASTUCE = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                    lbresult.Visible = True
                    PictureBox6.Visible = False
                    AUTORISER_CLEAR_SUR_FOCUS = True
                    routine_en_cours = False
                    TextBoxEan.Enabled = True
                    TextBoxEan.Focus()
                    LANCEMENT_EN_COURS = False
                    EnvoyerPHP_EAN("PAS TROUVE", "DSCOG", TextBoxArtiste.Text & "|" & TextBoxAlbum.Text & "|" & TextBoxAnnee.Text & "|" & FLAG_EVAL)
                    Exit Sub
                End If
                routine_en_cours = False
                Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the text after the first " - ", or the whole string if there is none: "Band - Live -
    ''' 1999" gives "Live - 1999". Murl is not used.
    ''' </summary>
    Private Function RecupererTitreAlbumFromTitre(AArtiste As String, Murl As String) As String
        Dim TTitre As String = ""
        'On récupère le titre de l'album (inclus dans l'artiste avant)
        'Il y a un tiret dans ces cas  là, il faut aussi récupérer l'auteur avant le tiret et supprimer l'artiste du titre
        If Me.CountOccurrences(AArtiste, " - ") > 0 Then
            TTitre = Mid(AArtiste, InStr(AArtiste, " - ") + 3, AArtiste.Length)
        Else
            TTitre = AArtiste
        End If

        Return TTitre
    End Function

    Private Function RecupererArtisteFromTitre(AArtiste As String, Murl As String, TTitreAlbum As String) As String
        Dim TTitre As String = ""
        'Il y a un tiret dans ces cas  là, il faut aussi récupérer l'auteur avant le tiret et supprimer l'artiste du titre
        If Me.CountOccurrences(AArtiste, " - ") > 0 Then
            ' Returns the text before the first " - ": InStr gives 5 for "Band - Live", so Mid(…,
            ' 1, 4) yields "Band". Murl and TTitreAlbum are not used.
            TTitre = Mid(AArtiste, 1, InStr(AArtiste, " - ") - 1)
        Else
            TTitre = AArtiste
        End If


        Return TTitre
    End Function
    ''' <summary>
    ''' Counts matches that do not overlap, because each search resumes just past the previous
    ''' match: "a - b - c" with " - " gives 2.
    ''' </summary>
    Public Function CountOccurrences(ByVal Expression As String, ByVal Find As String) As Integer
        Dim Counter As Integer = 0
        Dim Results As Integer = Expression.IndexOf(Find, 0)
        While Results > -1
            Counter += 1
            Results = Expression.IndexOf(Find, Results + Find.Length)
        End While
        Return Counter
    End Function
    Public Sub Reset_Champs()

        lbresult.Text = ""

        ' Fields filled from a context-menu launch are kept; the year and the grid are always
        ' cleared.
        If Accueil.ORIGINE_MENU_CONTEXTUEL = False Then
            TextBoxArtiste.Text = ""
            TextBoxAlbum.Text = ""
        End If

        TextBoxAnnee.Text = ""
        DataGridView1.Rows.Clear()

        PictureBox6.Visible = False
        PictureBoxPellicule.Visible = True

        ' Right after Rows.Clear the row count is small, so this brings back the controls that the
        ' search loop hid at the fourth item.
        If DataGridView1.RowCount <= 4 Then
            Label3.Visible = True
            Label9.Visible = True
            NbMaxiResults.Visible = True
            ButtonAide_TMDb.Visible = True
        End If

    End Sub


    Private Sub PictureBox6_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox6.Paint
        ' Advances the animated image to its current frame; a copy is drawn with white made
        ' transparent and is disposed on every paint.
        ImageAnimator.UpdateFrames()
        Dim bmp As New Bitmap(anim, anim.Width, anim.Height)
        bmp.MakeTransparent(Color.White)
        e.Graphics.Clear(PictureBox6.BackColor)
        e.Graphics.DrawImage(bmp, New Point(0, 0))
        bmp.Dispose()
    End Sub
    ''' <summary>
    ''' Callback registered with ImageAnimator at load; invalidating the box makes PictureBox6_Paint
    ''' draw the next frame.
    ''' </summary>
    Private Sub Animate(o As Object, e As EventArgs)
        PictureBox6.Invalidate()
    End Sub
    Private Sub TextBoxAnnee_GotFocus(sender As Object, e As EventArgs) Handles TextBoxAnnee.GotFocus

    End Sub

    Private Sub TextBoxAnnee_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxAnnee.KeyPress

        ' Control keys (below 32, such as Backspace) and the digits 0 to 9 (codes 48 to 57) pass;
        ' any other typed key is dropped.
        If Asc(e.KeyChar) < 32 Then
            e.Handled = False
        ElseIf Asc(e.KeyChar) > 47 And Asc(e.KeyChar) < 58 Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxAnnee_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxAnnee.KeyUp

        ' Enter starts the search only while the OK button is enabled; the artist and album boxes
        ' do the same.
        If e.KeyCode = Keys.Enter Then
            If OkBouton.Enabled = True Then
                OkBouton.PerformClick()
            Else

            End If
        Else

        End If
    End Sub

    Private Sub TextBoxAnnee_Validated(sender As Object, e As EventArgs) Handles TextBoxAnnee.Validated
        Dim AnneeInit As String
        AnneeInit = TextBoxAnnee.Text
        ' Val gives 0 for empty text, and any year outside 1900 to 2040 is cleared, so 1899 or
        ' 2041 leaves the field empty.
        If Val(AnneeInit) < 1900 Or Val(AnneeInit) > 2040 Then
            TextBoxAnnee.Text = ""
        End If

    End Sub
    Private Sub TextBoxArtiste_GotFocus(sender As Object, e As EventArgs) Handles TextBoxArtiste.GotFocus
        ' The reset runs at most once per failed or empty search, because the flag is cleared
        ' before Reset_Champs is called.
        If Not routine_en_cours And AUTORISER_CLEAR_SUR_FOCUS = True Then
            AUTORISER_CLEAR_SUR_FOCUS = False
            Me.Reset_Champs()
        End If

    End Sub

    Private Sub TextBoxArtiste_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxArtiste.KeyUp
        If e.KeyCode = Keys.Enter Then
            If OkBouton.Enabled = True Then
                OkBouton.PerformClick()
            Else

            End If
        Else

        End If
    End Sub

    Private Sub TextBoxAlbum_GotFocus(sender As Object, e As EventArgs) Handles TextBoxAlbum.GotFocus

    End Sub

    Private Sub TextBoxAlbum_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxAlbum.KeyUp
        If e.KeyCode = Keys.Enter Then
            If OkBouton.Enabled = True Then
                OkBouton.PerformClick()
            Else

            End If
        Else

        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' This guard lets only one selection happen per search. OkBouton_Click resets it to False.
        ' A double-click on the header of an empty list has no current row to pick.
        If FILM_CHOISI = True Or DataGridView1.CurrentRow Is Nothing Then
            Exit Sub
        End If
        FILM_CHOISI = True
        lbresult.Text = ""
        ' Seq is 1-based, so subtracting 1 gives the item's index in albums.
        Me.Requete_finale_DISCOG((DataGridView1.CurrentRow.Cells("Seq").Value - 1).ToString())
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty list has no current row: there is nothing to pick.
            If FILM_CHOISI = True Or DataGridView1.CurrentRow Is Nothing Then
                Exit Sub
            End If
            FILM_CHOISI = True
            lbresult.Text = ""

            Me.Requete_finale_DISCOG((DataGridView1.CurrentRow.Cells("Seq").Value - 1).ToString())
            ' Suppressing the key stops the grid from also moving to the next row on Enter.
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub ChoixSite_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Creates the search helper and starts the spinner before Reset_Champs, since the search
        ' depends on dtods and the paint handler depends on anim.
        dtods = New DTOD
        FrmIMPORT_DSC = New Importation
        anim = PictureBox6.Image
        ImageAnimator.Animate(anim, AddressOf Animate)
        Me.Reset_Champs()
    End Sub

    ''' <summary>
    ''' Sends the result of a lookup to the log service. A failure to reach it is ignored.
    ''' </summary>
    Public Sub EnvoyerPHP_EAN(ByVal Statut As String, ByVal Source As String, ByVal Detail As String)
        ' Source and Detail are joined with "|": "DSCOG" and "Abba|Gold||x" become
        ' "DSCOG|Abba|Gold||x".
        Accueil.EnvoyerPHP2(Statut, Source & "|" & Detail)
    End Sub

End Class
