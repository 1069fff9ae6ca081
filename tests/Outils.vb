Imports System.Reflection
Imports System.Windows.Forms
Imports Collec

' The window's tests share the trial counters and the stand-in server: one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

Module Outils

    Private SERVEUR_DEMARRE As Boolean
    Private ReadOnly TRAVAUX As New Concurrent.BlockingCollection(Of Action)
    Private FIL_ECRAN As Threading.Thread

    ''' <summary>
    ''' Runs Test on the one thread that holds every window of the run, as the program has one.
    ''' </summary>
    Sub Executer(ByVal Test As Action)
        If FIL_ECRAN Is Nothing Then
            FIL_ECRAN = New Threading.Thread(Sub()
                                                 For Each Travail In TRAVAUX.GetConsumingEnumerable()
                                                     Travail()
                                                 Next
                                             End Sub) With {.IsBackground = True}
            FIL_ECRAN.SetApartmentState(Threading.ApartmentState.STA)
            FIL_ECRAN.Start()
            ' Mono's unload of the test domain hangs while these threads still run.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                               If SERVEUR_DEMARRE Then ServeurRemplacement.Serveur.Arreter()
                                                               TRAVAUX.Add(AddressOf Application.Exit)
                                                               TRAVAUX.CompleteAdding()
                                                               FIL_ECRAN.Join()
                                                           End Sub
        End If
        Dim Erreur As Exception = Nothing
        Dim Fin As New Threading.ManualResetEventSlim
        TRAVAUX.Add(Sub()
                        Try
                            Test()
                        Catch ex As Exception
                            Erreur = ex
                        End Try
                        Fin.Set()
                    End Sub)
        Fin.Wait()
        If Erreur IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Erreur).Throw()
    End Sub

    ''' <summary>
    ''' The main form's default instance, as the window reaches it.
    ''' </summary>
    Function Accueil() As Accueil
        Return Collec.My.MyProject.Forms.Accueil
    End Function

    ''' <summary>
    ''' Opens the window on a tab as the program does, with the stand-in server running and fresh
    ''' trial counters.
    ''' </summary>
    Function Ouvrir(Optional ByVal Onglet As Integer = 0) As ChoixSite
        If Not SERVEUR_DEMARRE Then ServeurRemplacement.Serveur.Demarrer("8765")
        SERVEUR_DEMARRE = True
        SaveSetting("pctd", "ListItem", "NBL", "0")
        Accueil.savcleglo("0")
        Dim Fenetre As New ChoixSite
        Fenetre.Show()
        Fenetre.TabControl1.SelectedIndex = Onglet
        Application.DoEvents()
        Return Fenetre
    End Function

    ''' <summary>
    ''' Runs Action with the stand-in server stopped.
    ''' </summary>
    Sub SansServeur(ByVal Action As Action)
        ServeurRemplacement.Serveur.Arreter()
        Try
            Action()
        Finally
            ServeurRemplacement.Serveur.Demarrer("8765")
        End Try
    End Sub

    ''' <summary>
    ''' Runs Action while 127.0.0.1:8765 answers Corps to every request, in place of the stand-in
    ''' server.
    ''' </summary>
    Sub AvecReponse(ByVal Corps As String, ByVal Action As Action)
        SansServeur(Sub()
                        Dim Ecouteur As New Net.HttpListener
                        Ecouteur.Prefixes.Add("http://127.0.0.1:8765/")
                        Ecouteur.Start()
                        Dim Repondre As AsyncCallback = Nothing
                        Repondre = Sub(Appel)
                                       Try
                                           Dim Contexte = Ecouteur.EndGetContext(Appel)
                                           Ecouteur.BeginGetContext(Repondre, Nothing)
                                           Dim Octets = Text.Encoding.UTF8.GetBytes(Corps)
                                           Contexte.Response.OutputStream.Write(Octets, 0, Octets.Length)
                                           Contexte.Response.Close()
                                       Catch ex As Exception
                                       End Try
                                   End Sub
                        Ecouteur.BeginGetContext(Repondre, Nothing)
                        Try
                            Action()
                        Finally
                            Ecouteur.Close()
                        End Try
                    End Sub)
    End Sub

    ''' <summary>
    ''' Raises an event of a control through its protected On... method, as a user's action does.
    ''' </summary>
    Sub Declencher(ByVal Controle As Control, ByVal Methode As String, ByVal Args As EventArgs)
        Controle.GetType().GetMethod(Methode, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {Args.GetType()}, Nothing).Invoke(Controle, {Args})
    End Sub

    Sub Entree(ByVal Controle As Control)
        Declencher(Controle, "OnKeyUp", New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>
    ''' Runs Action, closes each modal window that it opens and gives their titles.
    ''' </summary>
    Function Dialogues(ByVal Action As Action) As List(Of String)
        Dim Titres As New List(Of String)
        Dim Minuteur As New Timer With {.Interval = 100}
        AddHandler Minuteur.Tick, Sub()
                                      For Each Fenetre As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                          If Fenetre.Modal Then
                                              Titres.Add(Fenetre.Text)
                                              Fenetre.Close()
                                          End If
                                      Next
                                  End Sub
        Minuteur.Start()
        Action()
        Minuteur.Dispose()
        Return Titres
    End Function

    Function Grille(ByVal Fenetre As ChoixSite) As DataGridView
        Return Fenetre.Controls.Find("DataGridView1", True)(0)
    End Function

    Function DernierJournal() As String
        Return IO.File.ReadAllLines(ServeurRemplacement.Serveur.JOURNAL).Last()
    End Function

End Module
