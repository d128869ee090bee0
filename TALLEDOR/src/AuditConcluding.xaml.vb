' Shows the single Concluding lesson and its quiz, and keeps progress in the current user's
' registry under the Concluding key. On construction, check_registry reads the lesson, quiz and
' pass flags and their dates, and changes the icon and tooltip for each flag set to YES. Clicking
' the lesson image prepares the lesson folder, starts it and records the run. The quiz image opens
' a Quiz window and hides this one. Other images open sibling sections by hiding this window,
' while closing it reopens AuditLearning.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports System.Windows.Shapes
Imports System.Data
Imports System.Data.SQLite
''' <summary>
''' Interaction logic for AuditConcluding.xaml
''' </summary>
Partial Public Class AuditConcluding
    ''' <summary>
    ''' Any registry or image error is skipped. A missing value reads as Nothing, which does not
    ''' equal "YES", so that image is left unchanged.
    ''' </summary>
    Public Sub check_registry()
        On Error Resume Next
        Dim t As Integer = 0

        ' The loop runs once with t = 1, so the value names become LM1, LMD1, LQ1, LQD1, PA1 and
        ' PAD1.
        For t = 1 To 1

            Dim lm(t) As Object, lmd(t) As Object, lq(t) As Object, lqd(t) As Object, pa(t) As Object, pad(t) As Object

            lm(t) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Concluding", "LM" & t & "", Nothing)
            lmd(t) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Concluding", "LMD" & t & "", Nothing)

            lq(t) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Concluding", "LQ" & t & "", Nothing)
            lqd(t) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Concluding", "LQD" & t & "", Nothing)

            pa(t) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Concluding", "PA" & t & "", Nothing)
            pad(t) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Concluding", "PAD" & t & "", Nothing)

            If t = 1 Then
                If lm(t) = "YES" Then
                    image_ae_lm1.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm1.ToolTip = "Last Run : " & lmd(t) & ""
                End If
                If lq(t) = "YES" Then
                    image_ae_lq1.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq1.ToolTip = "Last Attempt : " & lqd(t) & ""
                End If
                If pa(t) = "YES" Then
                    image_ae_lp1.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp1.ToolTip = "Passed on : " & pad(t) & ""
                End If
            End If
        Next
        Exit Sub

    End Sub

    ''' <summary>
    ''' check_registry must run after InitializeComponent, because it assigns to the named images
    ''' that call creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the InitializeComponent method.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Call check_registry()
    End Sub
    ''' <summary>
    ''' Fills m\&lt;e&gt; under the application folder with fixed files from m\tasks under new
    ''' names, then renames every .bin file under story_content, subfolders included, to .swf. If
    ''' story_content does not exist, GetFiles raises an error.
    ''' </summary>
    Private Sub copy_files(e As String)

        FileSystem.FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\" & "1.bin", My.Application.Info.DirectoryPath & "\m\" & e & "\Launch_Story.exe")
        FileSystem.FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\" & "2.bin", My.Application.Info.DirectoryPath & "\m\" & e & "\story.swf")
        FileSystem.FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\" & "2.t", My.Application.Info.DirectoryPath & "\m\" & e & "\loader.ini")
        FileSystem.FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\" & "3.t", My.Application.Info.DirectoryPath & "\m\" & e & "\meta.xml")
        FileSystem.FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\" & "syrezo_ico.ico", My.Application.Info.DirectoryPath & "\m\" & e & "\syrezo_ico.ico")
        Dim path As String
        path = My.Application.Info.DirectoryPath & "\m\" & e & "\story_content"
        Dim file As String
        file = "*.bin"
        Dim newName As String
        For Each strFile In System.IO.Directory.GetFiles(path, file, System.IO.SearchOption.AllDirectories)
            newName = strFile
            ' Replace acts on the whole path, so ...\story_content\a.bin becomes
            ' ...\story_content\a.swf.
            newName = newName.Replace(".bin", ".swf")
            FileSystem.Rename(strFile, newName)
        Next
    End Sub
    Private Sub image_ae_lm1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ae_lm1.MouseDown
        ' Errors are skipped here, and a failed copy or launch leaves before the lesson is marked as
        ' run.
        On Error Resume Next

        ' The integer 15 is converted to the string "15", so the files go to m\15, the folder
        ' launched next.
        copy_files(15)
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\m\15\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        ' Built as day/month/year and then the time of day, with no zero padding. The same text
        ' goes to the tooltip and to LMD1, which check_registry shows on the next start.
        Dim run_date = Day(Date.Now) & "/" & Month(Date.Now) & "/" & Year(Date.Now) & " " & TimeOfDay & ""
        image_ae_lm1.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm1.ToolTip = "Last Run : " & run_date & ""
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Concluding", "LM1", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Concluding", "LMD1", "" & run_date & "")
    End Sub

    Private Sub image_ae_lq1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ae_lq1.MouseDown
        ' The labels are set after Show. "15" equals the lesson folder number, and "1" equals the
        ' suffix of this window's registry names.
        Dim cpl As New Quiz
        cpl.Show()
        cpl.label_quiztitle.Content = "Concluding - Wrapping Up"
        cpl.lb_quiztorun.Content = "15"
        cpl.lb_section.Content = "Concluding"
        cpl.lb_sectionid.Content = "1"
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Navigation between screens uses Hide, which does not raise Closing. Only a real close or
    ''' the back image returns to AuditLearning.
    ''' </summary>
    Private Sub AuditConcluding_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim al As New AuditLearning
        al.Show()
    End Sub

    Private Sub image_audit_execution_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_audit_execution.MouseDown
        ' Each click builds a new window, and this one is only hidden, so it stays loaded.
        Dim ae As New AuditExecution
        ae.Show()
        Me.Hide()
    End Sub

    Private Sub image_audit_preengagement_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_audit_preengagement.MouseDown
        Dim ape As New AuditPreEngagement
        ape.Show()
        Me.Hide()
    End Sub

    Private Sub image_back_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back.MouseDown
        ' Closing opens AuditLearning, so this window is closed rather than left hidden.
        Me.Close()
    End Sub

End Class
