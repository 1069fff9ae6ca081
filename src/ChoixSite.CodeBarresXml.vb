' Looks up a scanned code through a remote XML service and fills the FrmIMPORT_DSC import form
' from the reply. lancement_par_a_pV4 builds a request string with MakeRequestString and loads it
' into an XmlDocument, retrying once after a pause. It then walks the Item elements for the link,
' cover, performers, dates, title, genre, label, binding, disc count and list price. A second walk
' over the Items elements gives a spare release date, artist and image fallbacks, and the track
' list. Each value is cut to its box's MaxLength and its check box follows whether a value was
' found; the form is shown modally only when a title was found, and each outcome is reported
' through EnvoyerPHP_EAN.
Imports Collec.Module_ImagesBase64

Partial Public Class ChoixSite
    Inherits System.Windows.Forms.Form

    Private Sub lancement_par_a_pV4(ByVal Nisbn As String)
        ' The whole lookup runs only when FENETRE_LOAD has at least two characters; otherwise the
        ' only effect is the status label text in the final Else.
        If FENETRE_LOAD.Length >= 2 Then
            Dim res As String

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' res goes straight to XmlDocument.Load, which takes a path or URL, so it must be the
            ' complete address for the query on Nisbn.
            res = MakeRequestString(Nisbn, False)

            ' Rows are disc numbers and columns are track indexes within that disc; index 0 is
            ' never filled in either dimension.
            Dim LeTableau(100, 100) As String

            Dim Lien As String = ""
            Dim ImageJacket As String = ""
            Dim Auteur As String = ""
            Dim dernierAuteur As String = ""
            Dim ItemPrice As String = ""
            Dim ReleaseDate As String = ""
            Dim ReleaseDateItems As String = ""
            Dim Titre As String = ""
            Dim is_nb_disques As String = ""
            ' These three start as Nothing; VB string comparison treats Nothing as equal to "", so
            ' when the reply lacks them the tests further down see them as empty.
            Dim Genre As String
            Dim Label As String
            Dim ItemSupport As String

            Dim Page As New Xml.XmlDocument
            Dim nodes As Xml.XmlNodeList
            Dim node As Xml.XmlNode
            Dim NodeEnfant As Xml.XmlNode

            Try
                Page.Load(res)
            Catch ex As Exception
                ' On the first failure the user sees the unavailable message and the error text is
                ' reported. The load is then tried once more after a 1.2 second pause.
                lbResultScan.Text = "temporairement indisponible"
                EnvoyerPHP_EAN("pb_XmlDoc_API_AMZ.Load", "AMZ", ex.Message & "|" & FLAG_EVAL)
                System.Threading.Thread.Sleep(1200)
                Try
                    ' Only an error message containing "(400)" makes the request get rebuilt with
                    ' the second argument True; any other error retries the same string.
                    If ex.Message.Contains("(400)") Then res = MakeRequestString(Nisbn, True)
                    Page.Load(res)
                Catch ex2 As Exception
                    ' After a second failure the scan inputs are reset for a new code and the
                    ' method ends, so the import form is never touched.
                    TextBoxEan.Enabled = True
                    TextBoxEan.Focus()
                    TextBoxEan.Text = ""
                    ButtonValider.Enabled = True
                    Exit Sub
                End Try
            End Try

            ' GetElementsByTagName searches all descendants, so every Item in the reply is
            ' visited. Scalar fields keep the value from the last Item that has them, while Auteur
            ' gathers performers across all Items.
            nodes = Page.DocumentElement.GetElementsByTagName("Item")

            For Each node In nodes

                For Each NodeEnfant In node.ChildNodes

                    If NodeEnfant.LocalName = "DetailPageURL" Then Lien = NodeEnfant.InnerText
                    If NodeEnfant.LocalName = "LargeImage" Then
                        ' Only a LargeImage directly under Item is read here; one nested inside
                        ' ImageSets is used by the fallback further down.
                        For Each ImageNode In NodeEnfant.ChildNodes
                            If ImageNode.LocalName = "URL" Then ImageJacket = ImageNode.InnerText
                        Next
                    End If

                    If NodeEnfant.LocalName = "ItemAttributes" Then

                        For Each AttributNode In NodeEnfant.ChildNodes

                            If AttributNode.LocalName = "Creator" Then
                                ' Only creators with the role "Interprète principal" are kept.
                                ' dernierAuteur holds only the last name added, so only consecutive
                                ' repeats are dropped: A, A, B gives "A, B", but A, B, A gives "A,
                                ' B, A".
                                If AttributNode.Attributes.ItemOf("Role").Value = "Interprète principal" Then
                                    If Auteur = "" Then
                                        Auteur = AttributNode.InnerText
                                        dernierAuteur = Auteur
                                    Else
                                        If AttributNode.InnerText <> dernierAuteur Then
                                            Auteur &= ", " & AttributNode.InnerText
                                            dernierAuteur = AttributNode.InnerText
                                        End If
                                    End If
                                End If
                            End If

                            If AttributNode.LocalName = "ReleaseDate" Then ReleaseDate = AttributNode.InnerText
                            If AttributNode.LocalName = "Title" Then Titre = AttributNode.InnerText
                            If AttributNode.LocalName = "Genre" Then Genre = AttributNode.InnerText
                            If AttributNode.LocalName = "Label" Then Label = AttributNode.InnerText
                            If AttributNode.LocalName = "Binding" Then ItemSupport = AttributNode.InnerText
                            If AttributNode.LocalName = "NumberOfItems" Then is_nb_disques = AttributNode.InnerText
                            ' Only the FormattedPrice text inside ListPrice is kept; it is
                            ' reshaped later by formate_prix and Trim_complexe.
                            If AttributNode.LocalName = "ListPrice" Then
                                For Each ChildPrice In AttributNode.ChildNodes
                                    If ChildPrice.LocalName = "FormattedPrice" Then ItemPrice = ChildPrice.InnerText
                                Next
                            End If

                        Next
                    End If
                Next
            Next

            ' nodes is replaced here, and every loop that follows (second release date, artist and
            ' image fallbacks, tracks) walks Items rather than Item.
            nodes = Page.DocumentElement.GetElementsByTagName("Items")

            For Each node In nodes
                For Each NodeEnfant In node.ChildNodes
                    If NodeEnfant.LocalName = "Item" Then
                        For Each ChildItem In NodeEnfant.ChildNodes
                            If ChildItem.LocalName = "ItemAttributes" Then
                                For Each ChildItem_ItemAttribute In ChildItem.ChildNodes

                                    ' Kept apart from ReleaseDate and used only when the first
                                    ' pass found none; the last one seen wins.
                                    If ChildItem_ItemAttribute.LocalName = "ReleaseDate" Then ReleaseDateItems = ChildItem_ItemAttribute.InnerText
                                Next

                            End If
                        Next
                    End If

                Next
            Next

            ' Artist is used only when no principal performer was found. The last Artist seen
            ' replaces any earlier one, so no list is built here.
            If Auteur = "" Then

                For Each node In nodes
                    For Each NodeEnfant In node.ChildNodes
                        If NodeEnfant.LocalName = "Item" Then
                            For Each ChildItem In NodeEnfant.ChildNodes
                                If ChildItem.LocalName = "ItemAttributes" Then
                                    For Each ChildItem_ItemAttribute In ChildItem.ChildNodes

                                        If ChildItem_ItemAttribute.LocalName = "Artist" Then
                                            Auteur = ChildItem_ItemAttribute.InnerText
                                        End If
                                    Next

                                End If
                            Next
                        End If

                    Next
                Next
            End If

            ' The fallback path is Item/ImageSets/ImageSet/LargeImage/URL; with several image sets
            ' the last URL found is kept.
            If ImageJacket = "" Then
                For Each node In nodes
                    For Each NodeEnfant In node.ChildNodes
                        If NodeEnfant.LocalName = "Item" Then
                            For Each ChildItem In NodeEnfant.ChildNodes
                                If ChildItem.LocalName = "ImageSets" Then
                                    For Each ChildImageSets In ChildItem.ChildNodes
                                        If ChildImageSets.LocalName = "ImageSet" Then
                                            For Each ChildImageSet In ChildImageSets.ChildNodes
                                                If ChildImageSet.LocalName = "LargeImage" Then

                                                    For Each ChildLargeImage In ChildImageSet.ChildNodes
                                                        If ChildLargeImage.LocalName = "URL" Then

                                                            ImageJacket = ChildLargeImage.InnerText
                                                        End If
                                                    Next

                                                End If
                                            Next

                                        End If
                                    Next

                                End If
                            Next
                        End If

                    Next
                Next

            End If

            ' Called before any track row or form field is written, so whatever it resets cannot
            ' wipe the values filled below.
            Call FrmIMPORT_DSC.Reset_Champs()

            Dim Is_numdisque As Integer = 0
            Dim indextitre As Integer = 0
            Dim is_numtrack As Integer = 0

            For Each node In nodes

                For Each NodeEnfant In node.ChildNodes
                    If NodeEnfant.LocalName = "Item" Then
                        For Each ChildItem In NodeEnfant.ChildNodes
                            If ChildItem.LocalName = "Tracks" Then
                                For Each ChildTracks In ChildItem.ChildNodes
                                    If ChildTracks.LocalName = "Disc" Then

                                        ' Each Disc is matched against the numbers 1 to
                                        ' Val(is_nb_disques). With no NumberOfItems, Val gives 0,
                                        ' the loop never runs and no tracks are listed. For
                                        ' example, a count of "2" and a Disc numbered "2" with
                                        ' three tracks add rows 2/1, 2/2 and 2/3.
                                        For Is_numdisque = 1 To Val(is_nb_disques)
                                            ' The Number attribute is compared as text with the
                                            ' counter, so a Disc numbered "01" never matches 1.
                                            If ChildTracks.Attributes.ItemOf("Number").Value = Trim(Is_numdisque.ToString) Then
                                                For Each ChildTrack In ChildTracks.ChildNodes
                                                    If ChildTrack.LocalName = "Track" Then

                                                        ' Each child node of a Track counts as one entry, so
                                                        ' a Track holding only its text adds exactly one
                                                        ' row.
                                                        For Each ChildTrackTitre In ChildTrack.ChildNodes
                                                            ' indextitre numbers tracks within a disc and is
                                                            ' reset after every disc number tried, while
                                                            ' is_numtrack keeps counting across all discs and
                                                            ' becomes NbTitres.
                                                            indextitre += 1
                                                            is_numtrack += 1

                                                            ' LeTableau starts with indices 0 to 100 in each
                                                            ' dimension. This caps the disc number; a disc
                                                            ' with more tracks widens the track index.
                                                            If indextitre > UBound(LeTableau, 2) Then ReDim Preserve LeTableau(100, indextitre)
                                                            LeTableau(Is_numdisque, indextitre) = ChildTrackTitre.InnerText
                                                            ' Track titles are cut to 255 characters before they
                                                            ' reach the grid.
                                                            LeTableau(Is_numdisque, indextitre) = Mid(LeTableau(Is_numdisque, indextitre), 1, 255)

                                                            ' The grid columns are a True check value, the disc
                                                            ' number, the track number, the title and an empty
                                                            ' last cell.
                                                            FrmIMPORT_DSC.DataGridView1.Rows.Add(New Object() {True, Trim(Is_numdisque.ToString), Trim(indextitre.ToString), LeTableau(Is_numdisque, indextitre), ""})

                                                        Next
                                                    End If
                                                Next
                                            End If
                                            indextitre = 0

                                        Next
                                    End If
                                Next

                            End If
                        Next
                    End If

                Next

            Next
            ' Because it is built from an integer, NbTitres is never empty, so CheckNbTitres ends
            ' up checked even when no track was read.
            Dim NbTitres As String = Trim(is_numtrack.ToString)

            '******** traitement de l'auteur
            If Auteur <> "" Then
                'on nettoie le nom de toute vindouille (sauts de ligne, etc)
                Auteur = Trim2(Auteur)
                ' Each text is cut with Mid to the MaxLength of the box it goes into; title,
                ' genre, label, support and price follow the same rule.
                Auteur = Mid(Auteur, 1, FrmIMPORT_DSC.TxtAuteur.MaxLength)
                FrmIMPORT_DSC.TxtAuteur.Text = Auteur
            End If

            If Auteur <> "" Then
                FrmIMPORT_DSC.CheckAuteur.Checked = True
            Else
                FrmIMPORT_DSC.CheckAuteur.Checked = False
            End If

            '*** traitement de l'image
            FrmIMPORT_DSC.PictureBoxLivre.Image = Nothing
            ' The cover is downloaded only when its URL is longer than five characters. Any
            ' download or decode error leaves the picture empty, which clears CheckImage.
            Dim WC As New System.Net.WebClient
            Dim stream As IO.Stream
            If ImageJacket.Length > 5 Then

                Try
                    stream = WC.OpenRead(ImageJacket)
                    FrmIMPORT_DSC.PictureBoxLivre.Image = System.Drawing.Image.FromStream(stream)
                    stream.Dispose()

                Catch ex As Exception
                    If Not IsNothing(stream) Then stream.Dispose()
                    FrmIMPORT_DSC.PictureBoxLivre.Image = Nothing
                End Try

            End If
            WC.Dispose()

            If Not IsNothing(FrmIMPORT_DSC.PictureBoxLivre.Image) Then
                FrmIMPORT_DSC.CheckImage.Checked = True
            Else
                FrmIMPORT_DSC.CheckImage.Checked = False
            End If

            '*** traitement du titre
            If Titre <> "" Then

                Titre = Mid(Titre, 1, FrmIMPORT_DSC.TxtTitre.MaxLength)
                FrmIMPORT_DSC.TxtTitre.Text = Titre
            End If

            If Titre <> "" Then
                FrmIMPORT_DSC.CheckTitre.Checked = True
            Else
                FrmIMPORT_DSC.CheckTitre.Checked = False
            End If

            If Genre <> "" Then

                Genre = Mid(Genre, 1, FrmIMPORT_DSC.txtgenre.MaxLength)
                FrmIMPORT_DSC.txtgenre.Text = Genre
            End If

            If Genre <> "" Then
                FrmIMPORT_DSC.CheckGenre.Checked = True
            Else
                FrmIMPORT_DSC.CheckGenre.Checked = False
            End If

            If Label <> "" Then

                Label = Mid(Label, 1, FrmIMPORT_DSC.TextLabel.MaxLength)
                FrmIMPORT_DSC.TextLabel.Text = Label
            End If

            If Label <> "" Then
                FrmIMPORT_DSC.CheckLabel.Checked = True
            Else
                FrmIMPORT_DSC.CheckLabel.Checked = False
            End If

            If ItemSupport <> "" Then

                ItemSupport = Mid(ItemSupport, 1, FrmIMPORT_DSC.TextSupport.MaxLength)
                FrmIMPORT_DSC.TextSupport.Text = ItemSupport
            End If

            If ItemSupport <> "" Then
                FrmIMPORT_DSC.CheckSupport.Checked = True
            Else
                FrmIMPORT_DSC.CheckSupport.Checked = False
            End If


            If is_nb_disques <> "" Then
                ' Val reads the leading number and ToString rewrites it, so "02" becomes "2" and
                ' text without a leading number becomes "0".
                is_nb_disques = Trim(Val(is_nb_disques).ToString)
                FrmIMPORT_DSC.txtnbDisques.Text = is_nb_disques
            End If

            If is_nb_disques <> "" Then
                FrmIMPORT_DSC.ChecknbDisques.Checked = True
            Else
                FrmIMPORT_DSC.ChecknbDisques.Checked = False
            End If


            If NbTitres <> "" Then
                NbTitres = Trim(Val(NbTitres).ToString)
                FrmIMPORT_DSC.TextBoxNbTitres.Text = NbTitres
            End If

            If NbTitres <> "" Then
                FrmIMPORT_DSC.CheckNbTitres.Checked = True
            Else
                FrmIMPORT_DSC.CheckNbTitres.Checked = False
            End If


            ' The date from Item/ItemAttributes is preferred, and the Items-pass date fills in
            ' only when the first is empty. CheckDateParution follows the box text, so it stays
            ' cleared when ConvertStringEnAnnee returns only blanks.
            If ReleaseDate <> "" Or ReleaseDateItems <> "" Then
                If ReleaseDate = "" Then ReleaseDate = ReleaseDateItems
                FrmIMPORT_DSC.TextParution.Text = ConvertStringEnAnnee(ReleaseDate)
            End If

            If Trim(FrmIMPORT_DSC.TextParution.Text) <> "" Then
                FrmIMPORT_DSC.CheckDateParution.Checked = True
            Else
                FrmIMPORT_DSC.CheckDateParution.Checked = False
            End If

            If ItemPrice <> "" Then
                ' formate_prix and Trim_complexe run before the MaxLength cut, so the cut applies
                ' to the reformatted text.
                ItemPrice = Trim_complexe(formate_prix(ItemPrice))
                ItemPrice = Mid(ItemPrice, 1, FrmIMPORT_DSC.TextPrix.MaxLength)
                FrmIMPORT_DSC.TextPrix.Text = ItemPrice
            End If

            If ItemPrice <> "" Then
                FrmIMPORT_DSC.CheckPrix.Checked = True
            Else
                FrmIMPORT_DSC.CheckPrix.Checked = False
            End If

            '*** on retire tout ce qui est après le ? des URl type Amazon (qui contiennent des données propres à l'utilisateur)
            Dim str_char As Integer = InStr(Lien, "?")
            ' For example, "abc?x=1" becomes "abc". The encoded "%3F" form is looked for only when
            ' no plain "?" is present.
            If str_char > 0 Then
                Lien = Mid(Lien, 1, str_char - 1)
            Else
                'on essaie de voir si le signe "?" existe mais sous la forme 
                str_char = InStr(Lien, "%3F")
                If str_char > 0 Then
                    Lien = Mid(Lien, 1, str_char - 1)
                End If
            End If

            ' A link longer than MaxLength is left out rather than cut. CheckLien follows the box,
            ' so a link left out is not imported.
            If Lien.Length <= FrmIMPORT_DSC.TextURL.MaxLength Then FrmIMPORT_DSC.TextURL.Text = Lien

            If FrmIMPORT_DSC.TextURL.Text <> "" Then
                FrmIMPORT_DSC.CheckLien.Checked = True
            Else
                FrmIMPORT_DSC.CheckLien.Checked = False
            End If

            ' Unlike the other fields, the scanned code is written without a MaxLength cut, and
            ' its check box follows only whether the code is non-empty.
            If Nisbn <> "" Then FrmIMPORT_DSC.TextISBN.Text = Nisbn
            FrmIMPORT_DSC.CheckISBN.Checked = Nisbn <> ""
            TextBoxEan.Enabled = True
            TextBoxEan.Focus()
            TextBoxEan.Text = ""
            ButtonValider.Enabled = True

            ' A missing title is the only test for a failed lookup: no form is shown and
            ' "PAS_TROUVE" is reported with the code, even though the form fields were already
            ' filled above.
            If Titre = "" Then
                lbResultScan.Text = "Fiche introuvable"
                EnvoyerPHP_EAN("PAS_TROUVE", "API_AmazV4", Nisbn & "|" & FLAG_EVAL)
            Else
                lbResultScan.Text = "Fiche importée avec succès"
                lbResultScan.Visible = True
                PictureBoxOk.Visible = True
                TextBoxEan.Enabled = True
                TextBoxEan.Focus()
                TextBoxEan.Text = ""
                ButtonValider.Enabled = True

                ' ShowDialog blocks until the import form closes; the counter below is raised and
                ' "OK" is reported afterwards, whatever the user did in the form.
                FrmIMPORT_DSC.ShowDialog()

                ' NBL under pctd/ListItem in the VB settings store is read with "0" as its
                ' default, incremented and written back. The new value is also kept in NL_TODAY.
                NL_TODAY = Val(GetSetting("pctd", "ListItem", "NBL", "0")) + 1
                SaveSetting("pctd", "ListItem", "NBL", Trim(NL_TODAY.ToString))
                EnvoyerPHP_EAN("OK", "API_AmazV4", Nisbn & "|" & FLAG_EVAL)

            End If

        Else

            lbResultScan.Text = "Recherche indisponible"
        End If
    End Sub

End Class
