''' <summary>
''' The start: the album finder window is the program's window.
''' </summary>
Module Demarrage

    <STAThread()>
    Sub Main()
        Application.EnableVisualStyles()
        Application.Run(ChoixSite)
    End Sub

End Module
