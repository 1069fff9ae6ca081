' STAND-IN: a small HTTP server on 127.0.0.1 that stands in for the outside services the program
' calls and that can't be reached here: the Discogs database API (database/search, releases/{id}
' and the images they name), the barcode-lookup service (ean) and the log service (log). It
' answers from donnees.json. Start: mono ServeurRemplacement.exe [port] (8765 by default, as in
' src/App.config).
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq

''' <summary>
''' Answers the program's outside-service calls from the records in donnees.json: /database/search
''' and /releases/{id} in the shape of the Discogs API, /ean as the barcode lookup, /log by
''' appending to JOURNAL, and /images/{id} with a drawn PNG. Demarrer loads the data and starts the
''' listener. Each request's callback first re-arms BeginGetContext and then builds the reply in
''' Repondre.
''' </summary>
Public Module Serveur

    Public JOURNAL As String = "journal_stub.txt"
    Private Ecouteur As HttpListener
    Private Donnees As JArray

    Sub Main(ByVal args As String())
        Demarrer(If(args.Length > 0, args(0), "8765"))
        Console.WriteLine("Serveur de remplacement : " & Ecouteur.Prefixes(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Sub Demarrer(ByVal Port As String)
        Donnees = JArray.Parse(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "donnees.json")))
        Ecouteur = New HttpListener
        Ecouteur.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Ecouteur.Start()
        Ecouteur.BeginGetContext(AddressOf Recevoir, Ecouteur)
    End Sub

    Public Sub Arreter()
        Ecouteur.Close()
    End Sub

    Private Sub Recevoir(ByVal Appel As IAsyncResult)
        Dim E As HttpListener = Appel.AsyncState
        Dim Contexte As HttpListenerContext
        Try
            Contexte = E.EndGetContext(Appel)
        Catch ex As Exception
            Exit Sub
        End Try
        E.BeginGetContext(AddressOf Recevoir, E)
        Try
            Repondre(Contexte)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Repondre(ByVal Contexte As HttpListenerContext)
        Dim Q = Contexte.Request.QueryString
        Dim Chemin As String = Contexte.Request.Url.AbsolutePath
        Dim Base As String = "http://" & Contexte.Request.Url.Authority & "/"
        Dim Texte As String = Nothing
        Dim Corps As Byte() = Nothing
        If Chemin = "/log" Then
            Texte = Now.ToString("s") & " " & Q("code") & " " & Q("valeur")
            File.AppendAllText(JOURNAL, Texte & Environment.NewLine)
            Console.WriteLine(Texte)
        ElseIf Chemin = "/database/search" Then
            Texte = Chercher(Q("artist"), Q("title"), Q("year"), Val(If(Q("per_page"), "50")), Base).ToString()
        ElseIf Chemin.StartsWith("/releases/") Then
            Dim Fiche As JObject = Trouver(Mid(Chemin, 11))
            If Fiche IsNot Nothing Then Texte = Release(Fiche, Base).ToString()
        ElseIf Chemin.StartsWith("/images/") Then
            Corps = Pochette(Val(Mid(Chemin, 9)))
            Contexte.Response.ContentType = "image/png"
        ElseIf Chemin = "/ean" Then
            Texte = Ean(Chiffres(Q("ean")), Base)
        End If
        If Texte IsNot Nothing Then
            Corps = System.Text.Encoding.UTF8.GetBytes(Texte)
            Contexte.Response.ContentType = "application/json; charset=utf-8"
        End If
        ' Any unknown path or id gets this 404 and the release message. The real Discogs API gives
        ' its own message for each kind of error.
        If Corps Is Nothing Then
            Contexte.Response.StatusCode = 404
            Corps = System.Text.Encoding.UTF8.GetBytes("{""message"": ""Release not found.""}")
        End If
        Contexte.Response.OutputStream.Write(Corps, 0, Corps.Length)
        Contexte.Response.Close()
    End Sub

    Private Function Trouver(ByVal Id As String) As JObject
        For Each Fiche As JObject In Donnees
            If CStr(Fiche("id")) = Id Then Return Fiche
        Next
        Return Nothing
    End Function

    Private Function Chiffres(ByVal Texte As String) As String
        Return Regex.Replace(If(Texte, ""), "\D", "")
    End Function

    Private Function Contient(ByVal Texte As String, ByVal Cherche As String) As Boolean
        Return Cherche = "" OrElse Texte.IndexOf(Cherche, StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' The name shown in a search title: a name variation is marked with "*".
    ''' </summary>
    Private Function Nom(ByVal Interprete As JToken) As String
        If Interprete("anv") IsNot Nothing Then Return CStr(Interprete("anv")) & "*"
        Return CStr(Interprete("name"))
    End Function

    Private Function Chercher(ByVal Artiste As String, ByVal Titre As String, ByVal Annee As String, ByVal Maxi As Integer, ByVal Base As String) As JObject
        Dim Resultats As New JArray
        For Each Fiche As JObject In Donnees
            Dim Noms As String = String.Join(" ", Fiche("artists").Select(Function(I) CStr(I("name")) & " " & CStr(I("anv"))))
            If Resultats.Count < Maxi AndAlso Contient(Noms, Artiste) AndAlso Contient(CStr(Fiche("title")), Titre) AndAlso (Annee = "" OrElse Annee = CStr(Fiche("year"))) Then
                Resultats.Add(JObject.FromObject(New With {
                    .id = Fiche("id"), .type = "release", .year = CStr(Fiche("year")), .country = Fiche("country"),
                    .title = String.Join(", ", Fiche("artists").Select(AddressOf Nom)) & " - " & CStr(Fiche("title")),
                    .format = New JArray(Fiche("formats")(0)("descriptions").Prepend(Fiche("formats")(0)("name"))),
                    .label = New JArray(Fiche("labels").Select(Function(L) L("name"))),
                    .genre = Fiche("genres"),
                    .thumb = Base & "images/" & CStr(Fiche("id")) & ".png",
                    .resource_url = Base & "releases/" & CStr(Fiche("id")),
                    .uri = "/release/" & CStr(Fiche("id"))}))
            End If
        Next
        ' A real Discogs search reply also carries a "pagination" object beside "results". This
        ' one has no pagination, so no result page past the first is ever offered.
        Return New JObject(New JProperty("results", Resultats))
    End Function

    Private Function Release(ByVal Fiche As JObject, ByVal Base As String) As JObject
        Dim Reponse As JObject = Fiche.DeepClone()
        For Each Cle In {"barcode", "prix", "pochette"}
            Reponse.Remove(Cle)
        Next
        Reponse("uri") = Base & "release/" & CStr(Fiche("id"))
        Reponse("resource_url") = Base & "releases/" & CStr(Fiche("id"))
        Reponse("images") = New JArray()
        If Fiche("pochette") Is Nothing Then Reponse("images") = JArray.FromObject({New With {.type = "primary", .uri = Base & "images/" & CStr(Fiche("id")) & ".png"}})
        Reponse("identifiers") = JArray.FromObject({New With {.type = "Barcode", .value = Fiche("barcode")}})
        Return Reponse
    End Function

    ''' <summary>
    ''' The barcode lookup: one item per release whose barcode has the same digits, or "NON".
    ''' </summary>
    Private Function Ean(ByVal Code As String, ByVal Base As String) As String
        Dim Articles As New JArray
        For Each Fiche As JObject In Donnees
            If Code <> "" AndAlso Chiffres(CStr(Fiche("barcode"))) = Code Then
                Dim Id As String = CStr(Fiche("id"))
                Dim Article As JObject = JObject.FromObject(New With {
                    .DetailPageURL = Base & "dp/" & Id & "?tag=collec-21",
                    .ItemInfo = New With {
                        .Title = New With {.DisplayValue = Fiche("title")},
                        .ByLineInfo = New With {
                            .Contributors = Fiche("artists").Select(Function(I) New With {.Name = I("name"), .Role = "Artiste", .RoleType = "artist", .Locale = "fr_FR"}),
                            .Manufacturer = New With {.DisplayValue = Fiche("labels")(0)("name")}},
                        .Classifications = New With {.Binding = New With {.DisplayValue = Fiche("formats")(0)("name")}},
                        .ProductInfo = New With {.ReleaseDate = New With {.DisplayValue = CStr(Fiche("released")) & "T00:00:00.000Z"}},
                        .ExternalIds = New With {.EANs = New With {.DisplayValues = {Code}}}},
                    .Offers = New With {.Listings = {New With {.Price = New With {.Amount = Fiche("prix"), .Currency = "EUR", .DisplayAmount = CDbl(Fiche("prix")).ToString("0.00", Globalization.CultureInfo.GetCultureInfo("fr-FR")) & " €"}}}},
                    .BrowseNodeInfo = New With {.BrowseNodes = {New With {.ContextFreeName = Fiche("genres")(0)}}}})
                If Fiche("pochette") Is Nothing Then Article("Images") = JObject.FromObject(New With {.Primary = New With {.Large = New With {.URL = Base & "images/" & Id & ".png"}}})
                Articles.Add(Article)
            End If
        Next
        If Articles.Count = 0 Then Return "NON"
        Return New JObject(New JProperty("SearchResult", New JObject(New JProperty("Items", Articles)))).ToString()
    End Function

    ''' <summary>
    ''' A small cover made at the request, its colour taken from the release id.
    ''' </summary>
    Private Function Pochette(ByVal Id As Integer) As Byte()
        ' Discogs serves real cover pictures. Here each image is a flat 60×60 PNG of one colour
        ' derived from the id, so two different ids can yield the same picture.
        Using Dessin As New Bitmap(60, 60), Flux As New MemoryStream
            Using G As Graphics = Graphics.FromImage(Dessin)
                G.Clear(Color.FromArgb(255, (Id * 47) Mod 256, (Id * 89) Mod 256, (Id * 131) Mod 256))
            End Using
            Dessin.Save(Flux, Imaging.ImageFormat.Png)
            Return Flux.ToArray()
        End Using
    End Function

End Module
