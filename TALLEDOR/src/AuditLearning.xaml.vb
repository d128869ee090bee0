' Shows an audit-learning menu whose three model-file icons switch to an unlocked image and
' tooltip when matching flags under the current user's AuditFile registry key read "YES". The
' flags are read once into fields when the window is built. The icon appearance and the click
' handlers both test those same fields, so a flag written later has no effect until a new instance
' is created. Stage images open their windows and hide this one. Closing this window, by any
' route, opens a fresh MainWindow.
Imports System.ComponentModel
Imports System.Windows.Input

Public Class AuditLearning
    ''' <summary>
    ''' Field initializers run before the constructor body, so these values stay fixed for this
    ''' window's lifetime. A missing key or value yields Nothing.
    ''' </summary>
    Private open_pre = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "Pre", Nothing)
    Private open_execution = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "Execution", Nothing)
    Private open_concluding = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "Concluding", Nothing)
    Private a1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "1", Nothing)
    Private a2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "2", Nothing)
    Private a3 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "3", Nothing)
    Private a4 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "4", Nothing)
    Private a5 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "5", Nothing)
    Private a6 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "6", Nothing)
    Private a7 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "7", Nothing)
    Private a8 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "8", Nothing)
    Private a9 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "9", Nothing)
    Private a10 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "10", Nothing)
    Private a15 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "15", Nothing)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        check_audit_file()
    End Sub

    Private Sub check_audit_file()
        ' The fields are Object, so the comparison is late-bound. Nothing compares as an empty
        ' string, so the icon keeps its XAML appearance, and any text other than exactly "YES" is
        ' likewise treated as locked.
        If open_pre = "YES" Then
            image_af_pre.Source = New System.Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", UriKind.Relative))
            image_af_pre.ToolTip = "You have unlocked portions of this Model Audit File"

        End If

        If open_execution = "YES" Then
            image_af_execution.Source = New System.Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", UriKind.Relative))
            image_af_execution.ToolTip = "You have unlocked portions of this Model Audit File"
        End If

        If open_concluding = "YES" Then
            image_af_concluding.Source = New System.Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", UriKind.Relative))
            image_af_concluding.ToolTip = "You have unlocked portions of this Model Audit File"
        End If


    End Sub

    ''' <summary>
    ''' Raised on every close of this window, including the back image, but not by Hide, so moving
    ''' to a stage window does not also open a MainWindow.
    ''' </summary>
    Private Sub AuditLearning_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Dim mw As New MainWindow
        mw.Show()
    End Sub

    Private Sub image_audit_concluding_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_audit_concluding.MouseDown
        Dim ac As New AuditConcluding
        ac.Show()
        ' Hide rather than Close keeps the Closing handler from opening a MainWindow alongside the
        ' stage window.
        Me.Hide()
    End Sub

    Private Sub image_audit_execution_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_audit_execution.MouseDown
        Dim ae As New AuditExecution
        ae.Show()
        Me.Hide()
    End Sub

    Private Sub image_audit_preengagement_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_audit_preengagement.MouseDown
        Dim ap As New AuditPreEngagement
        ap.Show()
        Me.Hide()
    End Sub

    Private Sub image_back_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back.MouseDown
        ' Closing opens the new MainWindow, so this window is closed rather than left hidden.
        Me.Close()
    End Sub

    Private Sub image_af_pre_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_pre.MouseDown
        ' Repeats the unlock test, so a click on a still-locked icon does nothing and this window
        ' stays visible.
        If open_pre = "YES" Then
            Dim maf As New MAF_Pre
            maf.Show()
            Me.Hide()
        End If

    End Sub

    Private Sub image_af_execution_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_execution.MouseDown
        If open_execution = "YES" Then
            Dim mae As New MAF_Execution
            mae.Show()
            Me.Hide()
        End If
    End Sub

    Private Sub image_af_concluding_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_concluding.MouseDown
        If open_concluding = "YES" Then
            Dim mac As New MAFConcluding
            mac.Show()
            Me.Hide()
        End If
    End Sub


End Class
