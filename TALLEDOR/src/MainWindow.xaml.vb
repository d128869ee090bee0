Public Class MainWindow

    Private Sub lbl_auditlearning_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_auditlearning.MouseDown
        Dim al As New AuditLearning
        al.Show()
        ' AuditLearning opens a new MainWindow on the way back, so this one closes without ending the
        ' program.
        RemoveHandler Me.Closing, AddressOf MainWindow_Closing
        Me.Close()
    End Sub

    Private Sub lbl_isasearch_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_isasearch.MouseDown
        Dim search As New ISASearch
        search.Show()
    End Sub

    Private Sub lbl_rungame_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_rungame.MouseDown
        Dim game As New runGame
        game.Show()
    End Sub

    ''' <summary>
    ''' Other screens may still be hidden, so closing the main menu ends the program.
    ''' </summary>
    Private Sub MainWindow_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Application.Current.Shutdown()
    End Sub

End Class
