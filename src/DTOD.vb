Imports System.Configuration
Imports System.Net
Imports Newtonsoft.Json.Linq

Namespace Global.CollecDATA

    ''' <summary>
    ''' The Discogs database client. Its address and token are in App.config.
    ''' </summary>
    Public Class DTOD

        ' The number of requests sent to the API since the caller last set it to 0.
        Public NB_REQUETES As Integer

        ''' <summary>
        ''' The "results" array of database/search for a query such as "type=release_title&amp;artist=X".
        ''' A failed request throws.
        ''' </summary>
        Public Function getAlbumOrArtist(ByVal Requete As String) As JArray
            Return Lire(ConfigurationManager.AppSettings("ADRESSE_DISCOGS") & "database/search?" & Requete)("results")
        End Function

        ''' <summary>
        ''' The release at its resource_url. A failed request throws.
        ''' </summary>
        Public Function getRelease(ByVal UrlRelease As String) As JObject
            Return Lire(UrlRelease)
        End Function

        Private Function Lire(ByVal Url As String) As JObject
            NB_REQUETES += 1
            Dim wc As New WebClient
            wc.Encoding = System.Text.Encoding.UTF8
            wc.Headers.Add("User-Agent", "Collec")
            Dim Jeton As String = ConfigurationManager.AppSettings("JETON_DISCOGS")
            If Jeton <> "" Then wc.Headers.Add("Authorization", "Discogs token=" & Jeton)
            Try
                Return JObject.Parse(wc.DownloadString(Url))
            Finally
                wc.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' The JSON text of an array as a list: "[ "CD", "Album" ]" gives "CD, Album", "" gives "".
        ''' </summary>
        Public Function GetTableToText(ByVal Texte As String) As String
            If Texte = "" Then Return ""
            Return String.Join(", ", JArray.Parse(Texte).Select(Function(Element) CStr(Element)))
        End Function

        ''' <summary>
        ''' The image at url, Nothing when it can't be had.
        ''' </summary>
        Public Function GetImageFromUrl(ByVal Url As String) As Image
            Try
                Dim wc As New WebClient
                Dim Flux As New IO.MemoryStream(wc.DownloadData(Url))
                wc.Dispose()
                Return Image.FromStream(Flux)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

    End Class

End Namespace
