Imports System.Configuration

''' <summary>
''' The program's main form. Only the members that the album finder window uses are here.
''' </summary>
Public Class Accueil
    Inherits System.Windows.Forms.Form

    ' The suspended connectors. Nothing in this build fills it.
    Public CHAINE_CONNECTEUR As String = ""
    Public FrmNAV As New frm_Navigateur
    Public ORIGINE_MENU_CONTEXTUEL As Boolean
    ' The licence state. Nothing sets it, so the trial limits stay in force.
    Public VCOMP As Boolean
    Public MonnaieTableAdapter As New MonnaieTableAdapter

    ''' <summary>
    ''' The global click counter, kept beside NBL.
    ''' </summary>
    Public Function readcleglo() As String
        Return GetSetting("pctd", "ListItem", "NBLGLO", "0")
    End Function

    Public Sub savcleglo(ByVal Valeur As String)
        SaveSetting("pctd", "ListItem", "NBLGLO", Valeur)
    End Sub

    ''' <summary>
    ''' Stand-in for the hidden-string function: it decodes nothing. It gives the App.config
    ''' value stored under the key texte when there is one, else texte itself.
    ''' </summary>
    Public Function PrintSc(ByVal texte As String) As String
        Dim Valeur As String = ConfigurationManager.AppSettings(texte)
        If Valeur Is Nothing Then Return texte
        Return Valeur
    End Function

    ''' <summary>
    ''' Sends a code and its value to the log service. A failure to reach it is ignored.
    ''' </summary>
    Public Sub EnvoyerPHP2(ByVal Code As String, ByVal Valeur As String)
        Try
            Dim wc As New System.Net.WebClient
            wc.DownloadString(ConfigurationManager.AppSettings("ADRESSE_LOG") & "?code=" & Uri.EscapeDataString(Code) & "&valeur=" & Uri.EscapeDataString(Valeur))
            wc.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Function IsConnectedToInternet() As Boolean
        Return My.Computer.Network.IsAvailable
    End Function

    Public Function getOSPlatForm() As String
        If Environment.Is64BitOperatingSystem Then Return Environment.OSVersion.ToString() & " 64 bits"
        Return Environment.OSVersion.ToString() & " 32 bits"
    End Function

End Class
