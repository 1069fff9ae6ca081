Imports System.Windows.Forms
Imports Collec
Imports Xunit

Public Class RechercheTests

    <Fact>
    Sub La_recherche_liste_les_albums_sans_les_editions_japonaises()
        Executer(Sub()
                 Dim F = Ouvrir()
                 F.TextBoxArtiste.Text = "voyageurs"
                 F.OkBouton.PerformClick()
                 Dim G = Grille(F)
                 Assert.Equal("2 albums, double-cliquez sur l'album de votre choix", F.lbresult.Text)
                 Assert.Equal({"1", "2"}, G.Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells("Seq").Value)))
                 Assert.Equal("Les Voyageurs", G.Rows(1).Cells("Artiste").Value)
                 Assert.Equal("Route Du Sud", G.Rows(1).Cells("Titre").Value)
                 ' The server's format array puts the format name before its descriptions, and the
                 ' grid joins them with ", ".
                 Assert.Equal("CD, Album", G.Rows(1).Cells("Support").Value)
                 Assert.NotNull(G.Rows(1).Cells("Image").Value)
                 Assert.False(F.PictureBox6.Visible)
                 ' "&" stays in the title asked for.
                 F.TextBoxArtiste.Text = ""
                 F.TextBoxAlbum.Text = "nuit & jour"
                 ' HttpListener splits the query on each raw "&", so the title only reaches the
                 ' server whole if the window encodes it. Finding only a title leads straight to
                 ' the import form.
                 Assert.Equal({"Importation"}, Dialogues(Sub() F.OkBouton.PerformClick()))
                 Assert.Equal("Nuit & Jour", F.FrmIMPORT_DSC.TxtTitre.Text)
                 F.Close()
                 End Sub)
    End Sub

    <Fact>
    Sub Le_double_clic_remplit_la_fiche_d_import_une_seule_fois()
        Executer(Sub()
                 Dim F = Ouvrir()
                 ' Enter on the empty list picks nothing.
                 Declencher(Grille(F), "OnKeyDown", New KeyEventArgs(Keys.Enter))
                 F.TextBoxArtiste.Text = "voyageurs"
                 F.OkBouton.PerformClick()
                 Dim G = Grille(F)
                 ' The current cell and the event's row index both point at the second album,
                 ' whichever of the two the handler reads.
                 G.CurrentCell = G.Rows(1).Cells("Titre")
                 Dim I = F.FrmIMPORT_DSC
                 Assert.Equal({"Importation"}, Dialogues(Sub() Declencher(G, "OnCellDoubleClick", New DataGridViewCellEventArgs(3, 1))))
                 Assert.Equal("Les Voyageurs", I.TxtAuteur.Text)
                 Assert.Equal("Route Du Sud", I.TxtTitre.Text)
                 Assert.Equal("Rock, Pop", I.txtgenre.Text)
                 Assert.Equal("Disques Azur", I.TextLabel.Text)
                 Assert.Equal("2", I.txtnbDisques.Text)
                 Assert.Equal("2001", I.TextParution.Text)
                 Assert.Equal("5", I.TextBoxNbTitres.Text)
                 Assert.Equal("3760123450029", I.TextISBN.Text)
                 Assert.Equal("http://127.0.0.1:8765/release/1002", I.TextURL.Text)
                 Assert.NotNull(I.PictureBoxLivre.Image)
                 ' The image box is ticked because this release has no "pochette" key, which gives
                 ' it a primary image. The price box stays clear because the server removes "prix"
                 ' from releases.
                 Assert.True(I.CheckImage.Checked And I.ChecknbDisques.Checked And I.CheckISBN.Checked)
                 Assert.False(I.CheckPrix.Checked)
                 Dim Pistes = I.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(1).Value & "." & R.Cells(2).Value & " " & R.Cells(3).Value)
                 ' Each track reads as disc.position followed by its title, over the two discs
                 ' that txtnbDisques counts.
                 Assert.Equal({"1.1 Le Col", "1.2 La Plaine", "2.1 Le Port", "2.2 La Mer", "2.3 Retour"}, Pistes)
                 ' A second Enter on the same choice opens no import form, so the form is filled
                 ' only once.
                 Assert.Empty(Dialogues(Sub() Declencher(G, "OnKeyDown", New KeyEventArgs(Keys.Enter))))
                 F.Close()
                 End Sub)
    End Sub

    <Fact>
    Sub Un_seul_resultat_est_choisi_aussitot()
        Executer(Sub()
                 Dim F = Ouvrir()
                 F.TextBoxArtiste.Text = "claire"
                 F.TextBoxAnnee.Text = "2010"
                 ' Enter in the album field starts the search, and a single result opens the
                 ' import form without a double click.
                 Assert.Equal({"Importation"}, Dialogues(Sub() Entree(F.TextBoxAlbum)))
                 Assert.Equal("1 album", F.lbresult.Text)
                 ' The search title marks a name variation with "*", as in "Claire D.*". The grid
                 ' shows the name without the mark, while the import form takes the full artist
                 ' name from the release.
                 Assert.Equal("Claire D.", Grille(F).Rows(0).Cells("Artiste").Value)
                 Assert.Equal("Claire Dumont (2)", F.FrmIMPORT_DSC.TxtAuteur.Text)
                 Assert.Equal("Vinyl", F.FrmIMPORT_DSC.TextSupport.Text)
                 ' This release has a "pochette" key, so the server sends an empty image list and
                 ' the image box stays clear.
                 Assert.False(F.FrmIMPORT_DSC.CheckImage.Checked)
                 Assert.Equal("1.1 Est|1.2 Ouest", String.Join("|", F.FrmIMPORT_DSC.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(1).Value & "." & R.Cells(2).Value & " " & R.Cells(3).Value)))
                 F.Close()
                 End Sub)
    End Sub

    <Fact>
    Sub Sans_resultat_l_astuce_ne_s_affiche_qu_une_fois()
        Executer(Sub()
                 Dim F = Ouvrir()
                 F.TextBoxAlbum.Text = "Un titre bien trop long"
                 ' The first empty search shows the "ASTUCE" tip. The second, at 546, shows no
                 ' dialog at all.
                 Assert.Equal({"ASTUCE"}, Dialogues(Sub() F.OkBouton.PerformClick()))
                 Assert.Equal("Pas de résultat (vérifiez s'il ne s'agit pas d'une erreur de frappe)", F.lbresult.Text)
                 Assert.Equal(0, Grille(F).RowCount)
                 Assert.Empty(Dialogues(Sub() F.OkBouton.PerformClick()))
                 F.Close()
                 End Sub)
    End Sub

    <Fact>
    Sub Service_indisponible_a_la_recherche_et_au_choix()
        Executer(Sub()
                 Dim F = Ouvrir()
                 F.TextBoxArtiste.Text = "voyageurs"
                 ' SansServeur stops the listener only for this click and starts it again
                 ' afterwards, so the search at 562 reaches the server.
                 SansServeur(Sub() F.OkBouton.PerformClick())
                 Assert.Equal("Recherche temporairement impossible", F.lbresult.Text)
                 ' As after a search without result, the next focus on the artist clears the fields.
                 Declencher(F.TextBoxArtiste, "OnGotFocus", EventArgs.Empty)
                 Assert.Equal("", F.TextBoxArtiste.Text)
                 F.TextBoxArtiste.Text = "voyageurs"
                 F.OkBouton.PerformClick()
                 Dim G = Grille(F)
                 G.CurrentCell = G.Rows(0).Cells("Titre")
                 ' A choice made while the server is down opens no import form and sets the same
                 ' message as a failed search.
                 Assert.Empty(Dialogues(Sub() SansServeur(Sub() Declencher(G, "OnCellDoubleClick", New DataGridViewCellEventArgs(3, 0)))))
                 Assert.Equal("Recherche temporairement impossible", F.lbresult.Text)
                 F.Close()
                 End Sub)
    End Sub

    <Fact>
    Sub Chaque_clic_compte_et_la_recherche_est_refusee_au_dela_des_limites()
        Executer(Sub()
                 Dim F = Ouvrir()
                 ' Even an empty search counts a click: Ouvrir set both counters to 0, and both
                 ' read 1 afterwards, while the label stays empty.
                 F.OkBouton.PerformClick()
                 Assert.Equal("1", GetSetting("pctd", "ListItem", "NBL"))
                 Assert.Equal("1", Accueil.readcleglo())
                 Assert.Equal("", F.lbresult.Text)
                 F.TextBoxArtiste.Text = "voyageurs"
                 F.OkBouton.PerformClick()
                 Assert.Equal(2, Grille(F).RowCount)
                 ' A refused search sends no request, so the last results stay listed.
                 F.TextBoxArtiste.Text = "claire"
                 ' A stored count of 50 is enough to refuse the search. The refusal reaches the
                 ' server's /log, which appends it to the journal that DernierJournal reads.
                 SaveSetting("pctd", "ListItem", "NBL", "50")
                 F.OkBouton.PerformClick()
                 Assert.Equal("Les Voyageurs", Grille(F).Rows(0).Cells("Artiste").Value)
                 Assert.Contains("DIS-MAXI50", DernierJournal())
                 SaveSetting("pctd", "ListItem", "NBL", "0")
                 ' With the click counter back at 0, a global count of 398 is enough for the 400
                 ' limit to refuse the search.
                 Accueil.savcleglo("398")
                 F.OkBouton.PerformClick()
                 Assert.Equal("Les Voyageurs", Grille(F).Rows(0).Cells("Artiste").Value)
                 Assert.Contains("DIS-MAXI400", DernierJournal())
                 F.Close()
                 End Sub)
    End Sub

End Class
