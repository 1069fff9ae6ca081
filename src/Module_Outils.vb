Imports System.Text.RegularExpressions

''' <summary>
''' Small text helpers used by the barcode lookups and the Discogs import.
''' </summary>
Module Module_Outils

    ''' <summary>
    ''' The address of the older XML barcode lookup. Nothing in this build fills it, so
    ''' lancement_par_a_pV4 answers "Recherche indisponible".
    ''' </summary>
    Public FENETRE_LOAD As String = ""

    Public Function MakeRequestString(ByVal Nisbn As String, ByVal Nouvel_Essai As Boolean) As String
        Return FENETRE_LOAD & Nisbn
    End Function

    ''' <summary>
    ''' A name without line breaks, tabs or doubled spaces.
    ''' </summary>
    Public Function Trim2(ByVal Texte As String) As String
        Texte = Texte.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
        While Texte.Contains("  ")
            Texte = Texte.Replace("  ", " ")
        End While
        Return Trim(Texte)
    End Function

    ''' <summary>
    ''' Trims every kind of space, the non-breaking ones too.
    ''' </summary>
    Public Function Trim_complexe(ByVal Texte As String) As String
        Return Texte.Trim()
    End Function

    ''' <summary>
    ''' The link cut before "?" or, when there is none, before its encoded form "%3F".
    ''' </summary>
    Public Function tronquerlien(ByVal Lien As String) As String
        Dim str_char As Integer = InStr(Lien, "?")
        If str_char = 0 Then str_char = InStr(Lien, "%3F")
        If str_char > 0 Then Lien = Mid(Lien, 1, str_char - 1)
        Return Lien
    End Function

    ''' <summary>
    ''' The year of a date text: "2001-05-14T00:00:00Z" gives "2001". "" when there is none.
    ''' </summary>
    Public Function ConvertStringEnAnnee(ByVal Texte As String) As String
        Dim Annee As Match = Regex.Match(Texte, "\d{4}")
        If Annee.Success Then Return Annee.Value
        Return ""
    End Function

    ''' <summary>
    ''' A price without its currency sign or code: "12,99 €" and "EUR 12.99" give "12,99" and "12.99".
    ''' </summary>
    Public Function enleverdevise(ByVal Prix As String) As String
        Return Regex.Replace(Prix, "[^\d.,]", "")
    End Function

    ''' <summary>
    ''' The price as the program keeps it: "12.9" gives "12,90".
    ''' </summary>
    Public Function formate_prix(ByVal Prix As String) As String
        Return Replace(Format(Val(Replace(Prix, ",", ".")), "0.00"), ".", ",")
    End Function

End Module
