Imports System.Windows.Forms
Imports Collec
Imports Xunit

''' <summary>
''' Drives the ChoixSite window the way a user would, testing its layout at start, the year field's
''' filter, the clearing of fields after a failed search, the Apple button and the last tab's
''' buttons. Each test runs through Executer on the shared window thread and opens a fresh window
''' with Ouvrir, which resets both trial counters. Events are raised through Declencher, which calls
''' the control's protected On... method. Modal windows are caught and closed by Dialogues, which
''' returns their titles.
''' </summary>
Public Class FenetreTests

    <Fact>
    Sub Le_demarrage_ouvre_la_fenetre_vide_sans_sablier()
        Executer(Sub()
                 Dim F = Ouvrir()
                 Assert.Equal("Trouver un album", F.Text)
                 Assert.Equal(3, F.TabControl1.TabPages.Count)
                 Assert.False(F.PictureBox6.Visible)
                 Assert.Equal("", F.TextBoxArtiste.Text & F.TextBoxAlbum.Text & F.TextBoxAnnee.Text & F.lbresult.Text)
                 F.Close()
                 End Sub)
    End Sub

    <Fact>
    Sub L_annee_ne_prend_que_des_chiffres_entre_1900_et_2040()
        Executer(Sub()
                 Dim F = Ouvrir()
                 Dim Lettre As New KeyPressEventArgs("a"c)
                 ' A rejected key is one whose KeyPress handler sets Handled; a letter must be
                 ' rejected and a digit let through.
                 Declencher(F.TextBoxAnnee, "OnKeyPress", Lettre)
                 Assert.True(Lettre.Handled)
                 Dim Chiffre As New KeyPressEventArgs("7"c)
                 Declencher(F.TextBoxAnnee, "OnKeyPress", Chiffre)
                 Assert.False(Chiffre.Handled)
                 ' 1899 and 2041 lie one step outside the range and are cleared on validation,
                 ' while 1990 and 2040 stay, so the upper bound of 2040 is itself accepted.
                 For Each Cas In {"1899", "2041", "1990", "2040"}
                     F.TextBoxAnnee.Text = Cas
                     Declencher(F.TextBoxAnnee, "OnValidated", EventArgs.Empty)
                     Assert.Equal(If(Cas = "1990" Or Cas = "2040", Cas, ""), F.TextBoxAnnee.Text)
                 Next
                 F.Close()
                 End Sub)
    End Sub

    <Fact>
    Sub Apres_un_echec_le_focus_sur_l_artiste_efface_une_fois()
        Executer(Sub()
                 Dim F = Ouvrir()
                 F.TextBoxArtiste.Text = "Inconnu"
                 F.TextBoxAnnee.Text = "1990"
                 F.OkBouton.PerformClick()
                 Assert.StartsWith("Pas de résultat", F.lbresult.Text)
                 ' After the failed search, the first focus on the artist clears the artist, the
                 ' year and the result label. The second focus, at 273, leaves new text alone, so
                 ' the clearing happens only once.
                 Declencher(F.TextBoxArtiste, "OnGotFocus", EventArgs.Empty)
                 Assert.Equal("", F.TextBoxArtiste.Text & F.TextBoxAnnee.Text & F.lbresult.Text)
                 F.TextBoxArtiste.Text = "Voyageurs"
                 Declencher(F.TextBoxArtiste, "OnGotFocus", EventArgs.Empty)
                 Assert.Equal("Voyageurs", F.TextBoxArtiste.Text)
                 F.Close()
                 End Sub)
    End Sub

    <Fact>
    Sub Le_bouton_Apple_ouvre_le_navigateur_sauf_connecteur_suspendu()
        Executer(Sub()
                 Dim F = Ouvrir(1)
                 ' Keeps the current browser form so the test can tell whether a click created a
                 ' new one.
                 Dim Ancien = Accueil.FrmNAV
                 Accueil.CHAINE_CONNECTEUR = "apple"
                 ' With the connector string set to "apple", the click shows a single modal
                 ' message and neither replaces FrmNAV nor hides the window.
                 Assert.Single(Dialogues(Sub() F.Button5.PerformClick()))
                 Assert.Same(Ancien, Accueil.FrmNAV)
                 Assert.True(F.Visible)
                 Accueil.CHAINE_CONNECTEUR = ""
                 ' "Navigateur" is the title that frm_Navigateur sets in its constructor, so the
                 ' browser is shown modally. That form opens ADRESSE_A_LANCER when it loads, and
                 ' the choice window is hidden first.
                 Assert.Equal({"Navigateur"}, Dialogues(Sub() F.Button5.PerformClick()))
                 Assert.NotSame(Ancien, Accueil.FrmNAV)
                 Assert.Equal("https://music.apple.com/fr/browse", Accueil.FrmNAV.ADRESSE_A_LANCER)
                 Assert.False(F.Visible)
                 End Sub)
    End Sub

    <Fact>
    Sub Aide_laisse_la_fenetre_ouverte_et_Fermer_la_ferme()
        Executer(Sub()
                 Dim F = Ouvrir(2)
                 F.ButtonAide.PerformClick()
                 Assert.True(F.Visible)
                 F.Button8.PerformClick()
                 ' Closing a shown, non-modal form disposes it, so IsDisposed proves that Button8
                 ' closed the window.
                 Assert.True(F.IsDisposed)
                 End Sub)
    End Sub

End Class
