Public Class runGame


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wb_game.Navigate(New Uri(System.Configuration.ConfigurationManager.AppSettings("GameUrl")))

    End Sub
End Class
