Imports Collec
Imports Xunit

Public Class ScanTests

    <Fact>
    Sub Un_code_connu_remplit_la_fiche_puis_compte_l_import()
        Executer(Sub()
                 Dim F = Ouvrir(2)
                 ' The server keeps only the digits of each stored barcode and compares them with
                 ' this code.
                 F.TextBoxEan.Text = "3760123450012"
                 Assert.Equal({"Importation"}, Dialogues(Sub() F.ButtonValider.PerformClick()))
                 Dim I = F.FrmIMPORT_DSC
                 Assert.Equal("Les Voyageurs", I.TxtAuteur.Text)
                 Assert.Equal("Nuit Blanche", I.TxtTitre.Text)
                 ' The price comes out with a decimal comma, as the server's fr-FR DisplayAmount
                 ' shows it.
                 Assert.Equal("12,99", I.TextPrix.Text)
                 ' The server adds "?tag=..." to DetailPageURL, and the field shows the address
                 ' without that query.
                 Assert.Equal("http://127.0.0.1:8765/dp/1001", I.TextURL.Text)
                 Assert.Equal("1998", I.TextParution.Text)
                 Assert.Equal("Disques Azur", I.TextLabel.Text)
                 Assert.True(I.CheckPrix.Checked And I.CheckImage.Checked)
                 Assert.Equal("Fiche importée avec succès", F.lbResultScan.Text)
                 Assert.True(F.PictureBoxOk.Visible And F.ButtonValider.Enabled And F.TextBoxEan.Enabled)
                 ' A successful import counts once and logs its source and code.
                 Assert.Equal("1", GetSetting("pctd", "ListItem", "NBL"))
                 Assert.Contains("OK API_AmazV5|3760123450012", DernierJournal())
                 F.Close()
                 End Sub)
    End Sub

    <Fact>
    Sub De_deux_fiches_celle_avec_titre_et_image_est_choisie()
        Executer(Sub()
                 Dim F = Ouvrir(2)
                 ' Two records share this barcode. The checks on year and format show which of the
                 ' two was kept.
                 F.TextBoxEan.Text = "5411000222226"
                 Assert.Equal({"Importation"}, Dialogues(Sub() Entree(F.TextBoxEan)))
                 Assert.Equal("2005", F.FrmIMPORT_DSC.TextParution.Text)
                 Assert.Equal("CD", F.FrmIMPORT_DSC.TextSupport.Text)
                 F.Close()
                 End Sub)
    End Sub

    <Fact>
    Sub Code_inconnu_service_absent_ou_champ_vide()
        Executer(Sub()
                 Dim F = Ouvrir(2)
                 F.TextBoxEan.Text = "123"
                 Assert.Empty(Dialogues(Sub() F.ButtonValider.PerformClick()))
                 ' No record has these digits, so the server answers "NON", no form opens, and the
                 ' label says the record cannot be found.
                 Assert.Equal("Fiche introuvable", F.lbResultScan.Text)
                 F.TextBoxEan.Text = "3760123450012"
                 Assert.Empty(Dialogues(Sub() SansServeur(Sub() F.ButtonValider.PerformClick())))
                 Assert.Equal("temporairement indisponible", F.lbResultScan.Text)
                 Assert.True(F.ButtonValider.Enabled And F.TextBoxEan.Enabled)
                 F.TextBoxEan.Text = " "
                 F.ButtonValider.PerformClick()
                 ' A blank code leaves the previous message in place and gives no new result.
                 Assert.Equal("temporairement indisponible", F.lbResultScan.Text)
                 ' A reply of another shape, without the search result, is no record either.
                 F.TextBoxEan.Text = "3760123450012"
                 AvecReponse("{""ItemsResult"": {""Items"": [{""ASIN"": ""B000000001"", ""DetailPageURL"": ""http://127.0.0.1:8765/dp/1001"", ""ItemInfo"": {""Title"": {""DisplayValue"": ""Nuit Blanche"", ""Locale"": ""fr_FR""}}}]}}", Sub() F.ButtonValider.PerformClick())
                 Assert.Equal("Fiche introuvable", F.lbResultScan.Text)
                 Assert.True(F.ButtonValider.Enabled And F.TextBoxEan.Enabled)
                 ' None of the failures above counted: the counter is still at the 0 that Ouvrir
                 ' set.
                 Assert.Equal("0", GetSetting("pctd", "ListItem", "NBL"))
                 F.Close()
                 End Sub)
    End Sub

End Class
