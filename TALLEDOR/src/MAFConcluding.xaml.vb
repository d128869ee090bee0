''' <summary>
''' Window holding the concluding model audit file. Its chapter panel MAF15 stays parked at Left
''' 1000 until the file is unlocked and clicked.
''' </summary>
Public Class MAFConcluding

    ''' <summary>
    ''' Read once when the window is created. "15" is the concluding quiz's number, which Quiz
    ''' writes when that quiz is passed.
    ''' </summary>
    Dim a15 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "15", Nothing)

    Dim appPath = My.Application.Info.DirectoryPath

    Sub New()
        InitializeComponent()

        find_open_standards()
    End Sub

    Private Sub find_open_standards()
        If a15 = "YES" Then
            image_af_15.Source = New BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", UriKind.Relative))
            image_af_15.ToolTip = "You have unlocked this Model Audit File"
        End If
    End Sub

    Private Sub image_af_15_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_15.MouseDown
        If a15 = "YES" Then
            MAF15.SetValue(Canvas.LeftProperty, 0.0)
            MAF15.SetValue(Canvas.TopProperty, 0.0)
        End If
    End Sub

    Private Sub image_back_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back.MouseDown
        Me.Close()
    End Sub

    Private Sub MAFConcluding_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim open_al As New AuditLearning
        open_al.Show() : Me.Hide()
    End Sub

    Private Sub lbl_maf15_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf15_1.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/70.10.pdf")
    End Sub

    Private Sub lbl_maf15_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf15_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/70.20.pdf")
    End Sub

    Private Sub lbl_maf15_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf15_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/70.30.pdf")
    End Sub

    Private Sub image_back_15_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_15.MouseDown
        MAF15.SetValue(Canvas.LeftProperty, 1000.0)
        MAF15.SetValue(Canvas.TopProperty, 0.0)
    End Sub

End Class
