Imports System.Text.RegularExpressions

Partial Public Class ChoixSite
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fetches the release of the picked row (its 0-based position in albums), fills
    ''' FrmIMPORT_DSC the way lancement_par_a_pV5 does and shows it.
    ''' </summary>
    Private Sub Requete_finale_DISCOG(ByVal NumAlbum As String)
        ' Fiche stays untyped (late-bound), so each Fiche("key") is resolved at run time against
        ' the parsed release.
        Dim Fiche

        Try
            ' NumAlbum is the 0-based index into albums. A non-numeric or out-of-range index lands
            ' in the same Catch as a failed request.
            Fiche = dtods.getRelease(CStr(albums.Item(CInt(NumAlbum))("resource_url")))
        Catch ex As Exception
            lbresult.Text = "Recherche temporairement impossible"
            ' The failure is reported with the index, not a title, and the import form is never
            ' reset or shown.
            EnvoyerPHP_EAN("PAS TROUVE", "DSCOG", NumAlbum & "|" & FLAG_EVAL)
            Exit Sub
        End Try

        'remise à zéro du formulaire
        FrmIMPORT_DSC.Reset_Champs()

        ' Each field is read in its own Try, so a missing node blanks only that field.
        Dim stock_auteur As String = ""
        ' If any artist entry lacks "name" or "artists" is absent, all names gathered so far are
        ' dropped and the author box stays empty.
        Try
            For Each Interprete In Fiche("artists")
                If stock_auteur <> "" Then stock_auteur = stock_auteur & ", "
                stock_auteur = stock_auteur & CStr(Interprete("name"))
            Next
        Catch ex As Exception
            stock_auteur = ""
        End Try

        Dim stock_titre As String = CStr(Fiche("title"))
        ' Convert.ToString turns a missing node into "", which GetTableToText returns as "". An
        ' array gives its JSON text, so ["Rock","Pop"] becomes "Rock, Pop".
        Dim stock_genre As String = dtods.GetTableToText(Convert.ToString(Fiche("genres")))

        Dim stock_label, stock_support, stock_nb_disques As String
        Try
            stock_label = CStr(Fiche("labels")(0)("name"))
        Catch ex As Exception
            stock_label = ""
        End Try
        Try
            stock_support = CStr(Fiche("formats")(0)("name"))
            stock_nb_disques = CStr(Fiche("formats")(0)("qty"))
        Catch ex As Exception
            stock_support = ""
            stock_nb_disques = ""
        End Try

        ' The release date comes first, the year is the fallback.
        Dim stock_date As String = ConvertStringEnAnnee(Convert.ToString(Fiche("released")))
        ' ConvertStringEnAnnee keeps the first run of four digits, so "1997-00-00" gives "1997". A
        ' year of 0 has no four digits and leaves the date empty.
        If stock_date = "" Then stock_date = ConvertStringEnAnnee(Convert.ToString(Fiche("year")))

        ' The primary image, else the first one.
        Dim stock_url As String = ""
        Try
            For Each Pochette In Fiche("images")
                ' The first uri is kept as a fallback. A later "primary" entry replaces it and
                ' ends the loop.
                If stock_url = "" Then stock_url = CStr(Pochette("uri"))
                If CStr(Pochette("type")) = "primary" Then
                    stock_url = CStr(Pochette("uri"))
                    Exit For
                End If
            Next
        Catch ex As Exception
            stock_url = ""
        End Try

        ' The first barcode, digits only.
        Dim stock_ean As String = ""
        Try
            For Each Identifiant In Fiche("identifiers")
                If CStr(Identifiant("type")) = "Barcode" Then
                    ' Spaces and dashes are stripped, so "5 099 7 4" becomes "509974".
                    stock_ean = Regex.Replace(CStr(Identifiant("value")), "\D", "")
                    Exit For
                End If
            Next
        Catch ex As Exception
            stock_ean = ""
        End Try

        ' A position such as "2-05" is track 5 of disc 2; a plain position is on disc 1. The
        ' track number counts the tracks of its disc.
        Dim NbTitres, Disque, Disque_prec, Piste As Integer
        Try
            ' Rows are added straight into the form's grid, which Reset_Champs emptied above. A
            ' failure partway leaves the rows added so far.
            For Each Morceau In Fiche("tracklist")
                ' Entries of any other type_ get no row and are not counted in NbTitres.
                If CStr(Morceau("type_")) = "track" Then
                    Disque = 1
                    ' Val stops at the dash, so "2-05" gives 2. Positions "1-01", "1-02", "2-01"
                    ' become disc 1 tracks 1 and 2, then disc 2 track 1. Disque_prec starts at 0,
                    ' so the first track always restarts the count at 1.
                    If InStr(CStr(Morceau("position")), "-") > 0 Then Disque = Val(CStr(Morceau("position")))
                    If Disque <> Disque_prec Then Piste = 0
                    Disque_prec = Disque
                    Piste += 1
                    NbTitres += 1
                    ' The array order must match the grid's columns: keep box, disc, track, title,
                    ' duration.
                    FrmIMPORT_DSC.DataGridView1.Rows.Add(New Object() {True, Trim(Disque.ToString), Trim(Piste.ToString), Mid(CStr(Morceau("title")), 1, 255), CStr(Morceau("duration"))})
                End If
            Next
        Catch ex As Exception
        End Try

        Dim stock_lien As String = CStr(Fiche("uri"))

        'importation des champs
        If stock_auteur <> "" Then FrmIMPORT_DSC.TxtAuteur.Text = Mid(Trim2(stock_auteur), 1, FrmIMPORT_DSC.TxtAuteur.MaxLength)
        FrmIMPORT_DSC.CheckAuteur.Checked = (stock_auteur <> "")

        If stock_url <> "" Then FrmIMPORT_DSC.PictureBoxLivre.Image = dtods.GetImageFromUrl(stock_url)
        ' GetImageFromUrl can return Nothing, so the box follows the picture actually loaded, not
        ' the URL.
        FrmIMPORT_DSC.CheckImage.Checked = FrmIMPORT_DSC.PictureBoxLivre.Image IsNot Nothing

        If stock_titre <> "" Then FrmIMPORT_DSC.TxtTitre.Text = Mid(stock_titre, 1, FrmIMPORT_DSC.TxtTitre.MaxLength)
        FrmIMPORT_DSC.CheckTitre.Checked = (stock_titre <> "")

        If stock_genre <> "" Then FrmIMPORT_DSC.txtgenre.Text = Mid(stock_genre, 1, FrmIMPORT_DSC.txtgenre.MaxLength)
        FrmIMPORT_DSC.CheckGenre.Checked = (stock_genre <> "")

        If stock_label <> "" Then FrmIMPORT_DSC.TextLabel.Text = Mid(stock_label, 1, FrmIMPORT_DSC.TextLabel.MaxLength)
        FrmIMPORT_DSC.CheckLabel.Checked = (stock_label <> "")

        If stock_support <> "" Then FrmIMPORT_DSC.TextSupport.Text = Mid(stock_support, 1, FrmIMPORT_DSC.TextSupport.MaxLength)
        FrmIMPORT_DSC.CheckSupport.Checked = (stock_support <> "")

        If stock_nb_disques <> "" Then FrmIMPORT_DSC.txtnbDisques.Text = Mid(stock_nb_disques, 1, FrmIMPORT_DSC.txtnbDisques.MaxLength)
        FrmIMPORT_DSC.ChecknbDisques.Checked = (stock_nb_disques <> "")

        ' No Mid here: the date is at most the four digits taken above, which fits the box.
        FrmIMPORT_DSC.TextParution.Text = stock_date
        FrmIMPORT_DSC.CheckDateParution.Checked = (stock_date <> "")

        FrmIMPORT_DSC.TextBoxNbTitres.Text = Trim(NbTitres.ToString)
        FrmIMPORT_DSC.CheckNbTitres.Checked = (NbTitres > 0)

        ' Discogs gives no price.
        FrmIMPORT_DSC.CheckPrix.Checked = False

        ' A link longer than the box is left out rather than cut, and CheckLien follows what the
        ' box holds.
        If stock_lien <> "" And Len(stock_lien) <= FrmIMPORT_DSC.TextURL.MaxLength Then FrmIMPORT_DSC.TextURL.Text = stock_lien
        FrmIMPORT_DSC.CheckLien.Checked = (FrmIMPORT_DSC.TextURL.Text <> "")

        If stock_ean <> "" Then FrmIMPORT_DSC.TextISBN.Text = Mid(stock_ean, 1, FrmIMPORT_DSC.TextISBN.MaxLength)
        FrmIMPORT_DSC.CheckISBN.Checked = (stock_ean <> "")

        ' ShowDialog blocks until the import form closes.
        FrmIMPORT_DSC.ShowDialog()
        ' "OK" is sent after the dialog closes, whatever button closed it.
        EnvoyerPHP_EAN("OK", "DSCOG", stock_titre & "|" & FLAG_EVAL)
    End Sub

End Class
