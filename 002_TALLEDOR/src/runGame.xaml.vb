Public Class runGame


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wb_game.Navigate(New Uri("http://192.168.0.169:8000/reflector/index.html"))

    End Sub
End Class
