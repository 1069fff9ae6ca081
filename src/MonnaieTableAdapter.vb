Imports System.Configuration
Imports Mono.Data.Sqlite

''' <summary>
''' The adapter of the collection table Monnaie, in the SQLite database named in App.config.
''' </summary>
Public Class MonnaieTableAdapter

    Public Function CountDeMonnaie() As Integer?
        Using Connexion As New SqliteConnection("Data Source=" & ConfigurationManager.AppSettings("BASE_COLLEC"))
            Connexion.Open()
            Using Commande As New SqliteCommand("CREATE TABLE IF NOT EXISTS Monnaie (Id INTEGER PRIMARY KEY)", Connexion)
                Commande.ExecuteNonQuery()
                Commande.CommandText = "SELECT COUNT(*) FROM Monnaie"
                Return CInt(Commande.ExecuteScalar())
            End Using
        End Using
    End Function

End Class
