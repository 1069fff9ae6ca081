' Looks up a scanned barcode on a remote search service, picks one result from the JSON reply and
' copies its fields into the import form FrmIMPORT_DSC, which is then shown as a modal dialog.
' Enter in TextBoxEan clicks ButtonValider, which locks the input and hands the trimmed code to
' lancement_par_a_pV5. That method fetches the reply, deserializes it into Example, scores the
' items, extracts each field inside its own Try so a missing part only blanks that field, then
' fills the form. LANCEMENT_EN_COURS is True while it runs and is set False at each Exit Sub and
' at the normal end. Each outcome is reported through EnvoyerPHP_EAN with the code and FLAG_EVAL.
Imports Microsoft.Office.Interop
Imports System.IO
Imports Newtonsoft.Json


Partial Public Class ChoixSite
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBoxOk As System.Windows.Forms.PictureBox
    Friend WithEvents lbResultScan As System.Windows.Forms.Label
    Friend WithEvents ButtonValider As System.Windows.Forms.Button

    ''' <summary>
    ''' Import form that the lookup resets, fills and shows; it must be assigned before any reply
    ''' gets past the parsing checks, since the fill step uses it directly.
    ''' </summary>
    Public FrmIMPORT_DSC As Importation

    ''' <summary>
    ''' Whitespace-only input does nothing; otherwise the trimmed code is what gets looked up and
    ''' later written to TextISBN.
    ''' </summary>
    Private Sub ButtonValider_Click(sender As Object, e As EventArgs) Handles ButtonValider.Click
        If Trim(TextBoxEan.Text) = "" Then Exit Sub
        ' Every exit path of lancement_par_a_pV5 enables both again.
        TextBoxEan.Enabled = False
        ButtonValider.Enabled = False
        PictureBoxOk.Visible = False
        lbResultScan.Text = ""
        Me.lancement_par_a_pV5(Trim(TextBoxEan.Text))
    End Sub

    Private Sub TextBoxEan_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxEan.KeyUp
        ' A scanner ends the barcode with Enter.
        If e.KeyCode = Keys.Enter Then
            ' While a lookup has the button disabled, PerformClick is skipped, so a second Enter
            ' cannot start a second lookup.
            If ButtonValider.Enabled = True Then
                ButtonValider.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs synchronously on the UI thread: network read, parsing, image download and finally the
    ''' blocking ShowDialog all happen inside this call.
    ''' </summary>
    Private Sub lancement_par_a_pV5(ByVal Nisbn As String)

        LANCEMENT_EN_COURS = True
        Dim URL_REQUETE As String
        Dim myPageHTML As String = ""

        ' The barcode is concatenated between two pieces returned by Accueil.PrintSc to form the
        ' request address.
        URL_REQUETE = Accueil.PrintSc("[knio://utj.ji_p-aoXXnbkl.ce/rQL/HMD-CII/kaorXjn-f]AACII.idn?bTe=") + Nisbn + Accueil.PrintSc("&Xjj^hcqX=hm]oqndj^BmqanzywwXBmX_ZvcwT\tKOADzx6Kyz")

        Dim requestPage As System.Net.WebRequest = System.Net.WebRequest.Create(URL_REQUETE)
        ' 7000 ms, so a reply that takes longer than 7 seconds makes GetResponse throw and lands
        ' in the catch below.
        requestPage.Timeout = 7000
        Dim sDataStream As System.IO.Stream
        Dim sReader As System.IO.StreamReader
        Dim response As System.Net.WebResponse = Nothing

        Try
            ' Network errors, timeouts and non-success HTTP statuses all throw here and give
            ' "temporairement indisponible" with report code "PAS TROUVE-1".
            response = requestPage.GetResponse()
            sDataStream = response.GetResponseStream()
            sReader = New System.IO.StreamReader(sDataStream)
            myPageHTML = sReader.ReadToEnd()
            sReader.Close()
            response.Close()

        Catch ex As Exception
            ' A read that fails after the reply came still releases the connection.
            If response IsNot Nothing Then response.Close()
            TextBoxEan.Enabled = True
            TextBoxEan.Focus()
            TextBoxEan.Text = ""
            ButtonValider.Enabled = True
            lbResultScan.Text = "temporairement indisponible"
            EnvoyerPHP_EAN("PAS TROUVE-1", "APIV5 Amaz", Nisbn + "|" + FLAG_EVAL)
            LANCEMENT_EN_COURS = False
            ' The message box only appears when the lookup was started from the context menu;
            ' otherwise the label alone tells the result.
            If Accueil.ORIGINE_MENU_CONTEXTUEL Then
                MsgBox("Fiche introuvable", vbInformation)
            End If
            Exit Sub
        End Try

        'AJOUT SI LA FICHE EST INTROUVABLE
        If myPageHTML = Nothing OrElse myPageHTML.Length < 150 OrElse myPageHTML.Contains("{""Errors"":") OrElse Mid(myPageHTML, 1, 3) = "NON" Then
            TextBoxEan.Enabled = True
            TextBoxEan.Focus()
            TextBoxEan.Text = ""
            ButtonValider.Enabled = True
            lbResultScan.Text = "Fiche introuvable"
            EnvoyerPHP_EAN("PAS TROUVE-2", "APIV5 Amaz", Nisbn + "|" + FLAG_EVAL)
            LANCEMENT_EN_COURS = False
            If Accueil.ORIGINE_MENU_CONTEXTUEL Then
                MsgBox("Fiche introuvable", vbInformation)
            End If
            Exit Sub
        End If

        Dim s_amz_v5 As Example

        Try
            ' A reply that is not valid JSON for Example ends here with "PAS TROUVE-3".
            s_amz_v5 = JsonConvert.DeserializeObject(Of Example)(myPageHTML)
        Catch ex As Exception
            TextBoxEan.Enabled = True
            TextBoxEan.Focus()
            TextBoxEan.Text = ""
            ButtonValider.Enabled = True
            lbResultScan.Text = "Fiche introuvable"
            EnvoyerPHP_EAN("PAS TROUVE-3", "APIV5 Amaz", Nisbn + "|" + FLAG_EVAL)
            LANCEMENT_EN_COURS = False
            If Accueil.ORIGINE_MENU_CONTEXTUEL Then
                MsgBox("Fiche introuvable", vbInformation)
            End If
            Exit Sub
        End Try

        'choix OPTIMAL DE LA FICHE A SELECTIONNER LORSQUE PLUSIEURS RESULTATS SONT PROPOSES
        Dim stock_date As String = ""
        Dim stock_auteur1 As String = ""
        Dim stock_auteur2 As String = ""
        Dim stock_auteur3 As String = ""
        Dim stock_auteur4 As String = ""
        Dim stock_auteur5 As String = ""
        ' With zero or one item, index 0 is used and no scoring takes place. A reply without an
        ' item list counts as zero items, so it ends as "Fiche introuvable".
        Dim nbre_items As Integer
        Try
            nbre_items = s_amz_v5.SearchResult.Items.Length
        Catch ex As Exception
            nbre_items = 0
        End Try
        Dim choix_resultat_amazon As Integer = 0
        ' Scores each item: 5 for a title, 5 for a large image, 1 for an EAN, so 11 at most.
        ' Strict > keeps the earliest item on ties. Example: scores 5, 10, 11 pick index 2; if
        ' every item scores 0, index 0 stays.
        If nbre_items > 1 Then

            'lecture de toutes ls récup
            Dim maxi, num_maxi As Integer
            maxi = 0
            num_maxi = 0

            ' VB arrays take an upper bound, so each array has nbre_items + 1 slots. Only 0 to
            ' nbre_items - 1 are filled.
            Dim tab_statut_titre(nbre_items) As String
            Dim tab_statut_image(nbre_items) As String
            Dim tab_statut_ean(nbre_items) As String


            ' points starts at 0 from Dim and is reset after each item, so each score covers one
            ' item only.
            Dim numt, points As Integer

            For numt = 0 To nbre_items - 1


                Try
                    tab_statut_titre(numt) = s_amz_v5.SearchResult.Items(numt).ItemInfo.Title.DisplayValue.ToString

                    points += 5
                Catch ex As Exception
                    tab_statut_titre(numt) = ""
                End Try

                Try
                    tab_statut_image(numt) = s_amz_v5.SearchResult.Items(numt).Images.Primary.Large.URL.ToString

                    points += 5
                Catch ex As Exception
                    tab_statut_image(numt) = ""
                End Try

                Try
                    ' An empty EAN list also throws at index 0, giving "" and no point.
                    tab_statut_ean(numt) = s_amz_v5.SearchResult.Items(numt).ItemInfo.ExternalIds.EANs.DisplayValues(0)

                    points += 1
                Catch ex As Exception
                    tab_statut_ean(numt) = ""
                End Try

                If points > maxi Then
                    maxi = points
                    num_maxi = numt
                End If
                points = 0

            Next
            choix_resultat_amazon = num_maxi
        Else
            choix_resultat_amazon = 0

        End If
        'FIN  : choix OPTIMAL DE LA FICHE A SELECTIONNER


        Dim stock_titre, stock_url As String

        Try
            ' With zero items Items(0) throws here and in each block below, so every field is
            ' blank and the title check at the end reports the barcode as not found.
            stock_titre = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.Title.DisplayValue.ToString
        Catch ex As Exception
            stock_titre = ""

        End Try

        Try
            stock_url = s_amz_v5.SearchResult.Items(choix_resultat_amazon).Images.Primary.Large.URL.ToString
        Catch ex As Exception
            stock_url = ""

        End Try

        Dim stock_lien As String
        Try
            stock_lien = s_amz_v5.SearchResult.Items(choix_resultat_amazon).DetailPageURL.ToString
            stock_lien = tronquerlien(stock_lien)
        Catch ex As Exception
            stock_lien = ""

        End Try

        ' Release date is tried first; the publication date is only read when that path is missing
        ' or ConvertStringEnAnnee yields "".
        Try
            stock_date = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ProductInfo.ReleaseDate.DisplayValue.ToString
            stock_date = ConvertStringEnAnnee(stock_date)
        Catch ex As Exception
            stock_date = ""

        End Try
        If stock_date = "" Then
            Try
                stock_date = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ContentInfo.PublicationDate.DisplayValue.ToString
                stock_date = ConvertStringEnAnnee(stock_date)
            Catch ex As Exception
                stock_date = ""
            End Try
        End If

        Dim stock_prix As String
        Try
            ' Only the first offer listing is read; its display amount is passed through
            ' enleverdevise.
            stock_prix = s_amz_v5.SearchResult.Items(choix_resultat_amazon).Offers.Listings(0).Price.DisplayAmount
            stock_prix = enleverdevise(stock_prix)
        Catch ex As Exception
            stock_prix = ""

        End Try

        Dim stock_fabricant As String
        Try
            stock_fabricant = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Manufacturer.DisplayValue

        Catch ex As Exception
            stock_fabricant = ""

        End Try

        ' Brand is only tried when the manufacturer value came back as an empty string.
        If stock_fabricant.Length < 1 Then
            Try
                stock_fabricant = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Brand.DisplayValue.ToString
            Catch ex As Exception
                stock_fabricant = ""
            End Try
        End If

        Dim stock_genre As String
        Try
            stock_genre = s_amz_v5.SearchResult.Items(choix_resultat_amazon).BrowseNodeInfo.BrowseNodes(0).ContextFreeName.ToString
        Catch ex As Exception
            stock_genre = ""

        End Try
        ' The literal "Genres" is treated as no genre at all.
        If stock_genre = "Genres" Then
            stock_genre = ""
        End If

        Dim stock_format As String
        Try
            stock_format = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.Classifications.Binding.DisplayValue.ToString
        Catch ex As Exception
            stock_format = ""

        End Try

        Dim nbre_role As Integer
        Try
            nbre_role = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors.Length
        Catch ex As Exception
            nbre_role = 0

        End Try
        Dim ct_auteur1, ct_artiste, ct_interpretant, ct_compositeur As Integer
        ct_auteur1 = 0
        ct_artiste = 0
        ct_interpretant = 0
        ct_compositeur = 0

        ' Groups contributor names by RoleType into four lists joined by ", ", with commas
        ' stripped from each name so the separator stays unambiguous. Example: two primary
        ' contributors "X, Y" and "Z" give "X Y, Z". Other role types are ignored here.
        For i_role = 0 To nbre_role - 1

            If s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).RoleType = "primary_contributor" Then
                ct_auteur1 = ct_auteur1 + 1
                If ct_auteur1 = 1 Then
                    stock_auteur1 = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).Name.ToString.Replace(",", "")
                Else
                    stock_auteur1 = stock_auteur1 + ", " + s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).Name.ToString.Replace(",", "")
                End If
            End If

            If s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).RoleType = "artist" Then
                ct_artiste = ct_artiste + 1
                If ct_artiste = 1 Then
                    stock_auteur2 = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).Name.ToString.Replace(",", "")
                Else
                    stock_auteur2 = stock_auteur2 + ", " + s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).Name.ToString.Replace(",", "")
                End If
            End If

            If s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).RoleType = "performer" Then
                ct_interpretant = ct_interpretant + 1
                If ct_interpretant = 1 Then
                    stock_auteur3 = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).Name.ToString.Replace(",", "")
                Else
                    stock_auteur3 = stock_auteur3 + ", " + s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).Name.ToString.Replace(",", "")
                End If
            End If

            If s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).RoleType = "composer" Then
                ct_compositeur = ct_compositeur + 1
                If ct_compositeur = 1 Then
                    stock_auteur4 = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).Name.ToString.Replace(",", "")
                Else
                    stock_auteur4 = stock_auteur4 + ", " + s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(i_role).Name.ToString.Replace(",", "")
                End If
            End If


            ' Always the first contributor's name whatever its role; it is only used as the last
            ' author fallback.
            stock_auteur5 = s_amz_v5.SearchResult.Items(choix_resultat_amazon).ItemInfo.ByLineInfo.Contributors(0).Name.ToString.Replace(",", "")
        Next

        'remise à zéro du formulaire
        FrmIMPORT_DSC.Reset_Champs()

        ' visibilité ISBN
        FrmIMPORT_DSC.CheckISBN.Visible = True
        FrmIMPORT_DSC.TextISBN.Visible = True


        'importation des champs
        If stock_auteur1 = "" Then
            stock_auteur1 = stock_auteur2
            If stock_auteur1 = "" Then
                stock_auteur1 = stock_auteur3
                If stock_auteur1 = "" Then
                    stock_auteur1 = stock_auteur4
                    If stock_auteur1 = "" Then
                        stock_auteur1 = stock_auteur5
                    End If
                End If
            End If
        End If

        If stock_auteur1 <> "" Then
            stock_auteur1 = Trim2(stock_auteur1)
            ' Mid cuts to the box's MaxLength; with MaxLength 50, an 80-character author list
            ' keeps its first 50 characters.
            stock_auteur1 = Mid(stock_auteur1, 1, FrmIMPORT_DSC.TxtAuteur.MaxLength)
            FrmIMPORT_DSC.TxtAuteur.Text = stock_auteur1
        End If
        ' Each check box mirrors whether its field received a value, so an empty field is left
        ' unchecked.
        FrmIMPORT_DSC.CheckAuteur.Checked = (stock_auteur1 <> "")

        'récupération PHOTO
        FrmIMPORT_DSC.PictureBoxLivre.Image = Nothing
        Dim wb As New System.Net.WebClient
        ' Only a URL longer than 5 characters is fetched; a failed download or an unreadable image
        ' leaves no picture and CheckImage unchecked.
        If stock_url.Length > 5 Then
            Dim stream As System.IO.Stream = Nothing
            Try
                stream = wb.OpenRead(stock_url)
                FrmIMPORT_DSC.PictureBoxLivre.Image = System.Drawing.Image.FromStream(stream)
                stream.Dispose()
            Catch ex As Exception
                If stream IsNot Nothing Then stream.Dispose()
                FrmIMPORT_DSC.PictureBoxLivre.Image = Nothing
            End Try
        End If
        wb.Dispose()
        FrmIMPORT_DSC.CheckImage.Checked = FrmIMPORT_DSC.PictureBoxLivre.Image IsNot Nothing

        If stock_titre <> "" Then
            stock_titre = Mid(stock_titre, 1, FrmIMPORT_DSC.TxtTitre.MaxLength)
            FrmIMPORT_DSC.TxtTitre.Text = stock_titre
        End If
        FrmIMPORT_DSC.CheckTitre.Checked = (stock_titre <> "")

        If stock_genre <> "" Then
            stock_genre = Mid(stock_genre, 1, FrmIMPORT_DSC.txtgenre.MaxLength)
            FrmIMPORT_DSC.txtgenre.Text = stock_genre
        End If
        FrmIMPORT_DSC.CheckGenre.Checked = (stock_genre <> "")

        If stock_fabricant <> "" Then
            stock_fabricant = Mid(stock_fabricant, 1, FrmIMPORT_DSC.TextLabel.MaxLength)
            FrmIMPORT_DSC.TextLabel.Text = stock_fabricant
        End If
        FrmIMPORT_DSC.CheckLabel.Checked = (stock_fabricant <> "")

        If stock_format <> "" Then
            stock_format = Mid(stock_format, 1, FrmIMPORT_DSC.TextSupport.MaxLength)
            FrmIMPORT_DSC.TextSupport.Text = stock_format
        End If
        FrmIMPORT_DSC.CheckSupport.Checked = (stock_format <> "")

        If stock_date <> "" Then
            FrmIMPORT_DSC.TextParution.Text = stock_date
        End If
        ' This check reads the text box itself rather than stock_date, so any text in TextParution
        ' after the reset also counts.
        FrmIMPORT_DSC.CheckDateParution.Checked = (Trim(FrmIMPORT_DSC.TextParution.Text) <> "")

        If stock_prix <> "" Then
            ' The price is formatted by formate_prix, trimmed by Trim_complexe, then cut to
            ' MaxLength, in that order.
            stock_prix = Trim_complexe(formate_prix(stock_prix))
            stock_prix = Mid(stock_prix, 1, FrmIMPORT_DSC.TextPrix.MaxLength)
            FrmIMPORT_DSC.TextPrix.Text = stock_prix
        End If
        FrmIMPORT_DSC.CheckPrix.Checked = (stock_prix <> "")

        ' Unlike the other fields, a link longer than MaxLength is not cut. It is left out of the
        ' box, and its check box follows the box.
        If stock_lien.Length <= FrmIMPORT_DSC.TextURL.MaxLength Then
            FrmIMPORT_DSC.TextURL.Text = stock_lien
        End If
        FrmIMPORT_DSC.CheckLien.Checked = (FrmIMPORT_DSC.TextURL.Text <> "")


        'importation de l'ean
        If Nisbn <> "" Then
            FrmIMPORT_DSC.TextISBN.Text = Nisbn
        End If
        FrmIMPORT_DSC.CheckISBN.Checked = (Nisbn <> "")

        'gestion sortie formulaire ean
        TextBoxEan.Enabled = True
        TextBoxEan.Focus()
        TextBoxEan.Text = ""
        ButtonValider.Enabled = True

        ' The title is the success test: without it the filled form is never shown, even if other
        ' fields were found, and "PAS_TROUVE-4" is reported.
        If stock_titre = "" Then
            lbResultScan.Text = "Fiche introuvable"
            EnvoyerPHP_EAN("PAS_TROUVE-4", "API_AmazV5", Nisbn + "|" + FLAG_EVAL)
            If Accueil.ORIGINE_MENU_CONTEXTUEL Then
                MsgBox("Fiche introuvable", vbInformation)
            End If
            LANCEMENT_EN_COURS = False
            Exit Sub
        End If

        'sauvegarde import dans param clé ListItem
        lbResultScan.Text = "Fiche importée avec succès"
        lbResultScan.Visible = True
        PictureBoxOk.Visible = True
        TextBoxEan.Enabled = True
        TextBoxEan.Focus()
        TextBoxEan.Text = ""
        ButtonValider.Enabled = True

        ' Blocks until the user closes the import form; the counter update and the "OK" report
        ' only run after that, whatever way the dialog was closed.
        FrmIMPORT_DSC.ShowDialog()

        ' Increments the NBL counter kept under "pctd"/"ListItem" in the application settings;
        ' with no stored value Val("0") + 1 gives 1, and a stored "4" becomes 5, saved back as
        ' "5".
        NL_TODAY = Val(GetSetting("pctd", "ListItem", "NBL", "0")) + 1
        SaveSetting("pctd", "ListItem", "NBL", Trim(NL_TODAY.ToString))
        EnvoyerPHP_EAN("OK", "API_AmazV5", Nisbn + "|" + FLAG_EVAL)

        ' Cleared only after the dialog closes, so the flag stays True for the whole time the
        ' import form is open.
        LANCEMENT_EN_COURS = False

    End Sub

End Class
