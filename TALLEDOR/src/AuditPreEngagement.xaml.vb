' Shows progress for four pre-engagement lessons and their quizzes, and starts them on click. On
' construction, check_registry reads flag and date values from the current user's registry key and
' updates the icon and tooltip of each lesson or quiz marked "YES". A lesson click stages files
' through copy_files into a numbered folder and starts its launcher. It then writes the run flag
' and date back to the same key, so later windows show the lesson as run. A quiz click opens a
' Quiz window set up through its labels and hides this one; closing this window opens
' AuditLearning.
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Data
Imports System.Xml
Imports System.IO
Imports System.Data.SQLite
Imports System.Windows.Input
Imports System.Windows.Media.Imaging

Public Class AuditPreEngagement
    ''' <summary>
    ''' For each index 1 to 4, reads six values whose names are a prefix plus the index (LM1, LMD1,
    ''' LQ1, LQD1, PA1, PAD1 and so on). A flag only counts when it equals "YES". For example, LQ3 =
    ''' "YES" turns image_ae_lq3 blue with the tooltip "Last Attempt : " plus the stored LQD3 text.
    ''' A missing or different flag leaves the control as the XAML defines it.
    ''' </summary>
    Sub check_registry()
        ' A failed read or comparison skips just that statement, so one bad value does not stop
        ' the other indices from being shown.
        On Error Resume Next

        Dim i As Integer = 0

        For i = 1 To 4

            ' The arrays are re-created each pass with upper bound i, so index i is always valid;
            ' only element i is ever used.
            Dim lm(i) As Object
            Dim lmd(i) As Object
            Dim lq(i) As Object
            Dim lqd(i) As Object
            Dim pa(i) As Object
            Dim pad(i) As Object
            lm(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LM" & i & "", Nothing)
            lmd(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LMD" & i & "", Nothing)
            lq(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LQ" & i & "", Nothing)
            lqd(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LQD" & i & "", Nothing)
            pa(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "PA" & i & "", Nothing)
            pad(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "PAD" & i & "", Nothing)

            ' Each lesson has its own named controls, so each index needs its own block; a fifth
            ' lesson would need new controls, a new block, a wider loop and matching registry
            ' names.
            If i = 1 Then

                If lm(i) = "YES" Then
                    image_ae_lm1.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm1.ToolTip = "Last Run : " & lmd(i) & ""
                End If

                If lq(i) = "YES" Then
                    image_ae_lq1.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq1.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If

                If pa(i) = "YES" Then
                    image_ae_lp1.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp1.ToolTip = "Passed on : " & pad(i) & ""
                End If

            End If

            If i = 2 Then

                If lm(i) = "YES" Then
                    image_ae_lm2.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm2.ToolTip = "Last Run : " & lmd(i) & ""
                End If

                If lq(i) = "YES" Then
                    image_ae_lq2.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq2.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If

                If pa(i) = "YES" Then
                    image_ae_lp2.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp2.ToolTip = "Passed on : " & pad(i) & ""
                End If

            End If

            If i = 3 Then

                If lm(i) = "YES" Then
                    image_ae_lm3.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm3.ToolTip = "Last Run : " & lmd(i) & ""
                End If

                If lq(i) = "YES" Then
                    image_ae_lq3.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq3.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If

                If pa(i) = "YES" Then
                    image_ae_lp3.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp3.ToolTip = "Passed on : " & pad(i) & ""
                End If

            End If

            If i = 4 Then

                If lm(i) = "YES" Then
                    image_ae_lm4.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm4.ToolTip = "Last Run : " & lmd(i) & ""
                End If

                If lq(i) = "YES" Then
                    image_ae_lq4.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq4.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If

                If pa(i) = "YES" Then
                    image_ae_lp4.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp4.ToolTip = "Passed on : " & pad(i) & ""
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Copies the launcher, story file, loader.ini, meta.xml and icon from m\tasks into
    ''' m\&lt;e&gt;. It then renames every .bin file under m\&lt;e&gt;\story_content, searched
    ''' recursively, to .swf. Directory.GetFiles throws if story_content does not exist, so that
    ''' folder must already be in place.
    ''' </summary>
    Private Sub copy_files(ByVal e As String)

        FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\1.bin", My.Application.Info.DirectoryPath & "\m\" & e & "\Launch_Story.exe")
        FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\2.bin", My.Application.Info.DirectoryPath & "\m\" & e & "\story.swf")
        FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\2.t", My.Application.Info.DirectoryPath & "\m\" & e & "\loader.ini")
        FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\3.t", My.Application.Info.DirectoryPath & "\m\" & e & "\meta.xml")
        FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\syrezo_ico.ico", My.Application.Info.DirectoryPath & "\m\" & e & "\syrezo_ico.ico")

        Dim str_Folder As String = My.Application.Info.DirectoryPath & "\m\" & e & "\story_content"
        Dim Yourfileextensions As String = "*.bin"
        Dim Newname As String
        ' After the first call for a lesson its files already end in .swf, so later calls find
        ' nothing left to rename.
        Dim arrFiles() As String = Directory.GetFiles(str_Folder, Yourfileextensions, SearchOption.AllDirectories)

        For Each strFile As String In arrFiles
            ' Example: story_content\a\b.bin becomes story_content\a\b.swf through the string
            ' replace, and Rename moves it in place.
            Newname = strFile
            Newname = Newname.Replace(".bin", ".swf")
            Rename(strFile, Newname)
        Next

    End Sub

    ''' <summary>
    ''' Lesson 1 has no error trap, so an exception from copy_files or Process.Start leaves the
    ''' handler before the icon, tooltip or registry flag changes.
    ''' </summary>
    Private Sub image_ae_lm1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ae_lm1.MouseDown

        ' The integer 1 is converted to the string "1", which makes the target folder m\1.
        copy_files(1)
        Process.Start(My.Application.Info.DirectoryPath & "\m\1\Launch_Story.exe")

        ' The parts are joined without zero padding, so day 5 of month 3 gives "5/3/" then the
        ' year, a space and the time of day in the current culture's format. check_registry shows
        ' this text back exactly as stored.
        Dim run_date As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""

        image_ae_lm1.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm1.ToolTip = "Last Run : " & run_date & ""

        ' The flag and date are written under the same key and index that check_registry reads, so
        ' the next AuditPreEngagement shows this run.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LM1", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LMD1", "" & run_date & "")

    End Sub

    Private Sub image_ae_lq1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ae_lq1.MouseDown

        ' Settings reach the quiz only through its label contents, set after Show. The quiz
        ' numbers 11 to 14 pair with section ids 1 to 4 across the four quiz handlers.
        Dim obj_quiz As New Quiz
        obj_quiz.Show()

        obj_quiz.label_quiztitle.Content = "Pre Engagement - Pre-Planning"
        obj_quiz.lb_quiztorun.Content = "11" ' Pre engage
        obj_quiz.lb_section.Content = "Pre"
        obj_quiz.lb_sectionid.Content = "1"

        ' The window is hidden rather than closed, so the Closing handler does not run and no
        ' AuditLearning opens here.
        Me.Hide()

    End Sub

    Private Sub image_ae_lm2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ae_lm2.MouseDown
        ' Errors are skipped here, and a failed copy or launch leaves before the lesson is marked as
        ' run.
        On Error Resume Next

        copy_files(2)
        Process.Start(My.Application.Info.DirectoryPath & "\m\2\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        Dim run_date As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""

        image_ae_lm2.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm2.ToolTip = "Last Run : " & run_date & ""

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LM2", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LMD2", "" & run_date & "")

    End Sub

    Private Sub image_ae_lq2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ae_lq2.MouseDown

        Dim obj_quiz As New Quiz
        obj_quiz.Show()

        obj_quiz.label_quiztitle.Content = "Pre Engagement - Planning 1"
        obj_quiz.lb_quiztorun.Content = "12" ' Pre engage
        obj_quiz.lb_section.Content = "Pre"
        obj_quiz.lb_sectionid.Content = "2"

        Me.Hide()

    End Sub

    ''' <summary>
    ''' Same steps as lesson 2, with folder m\3 and the registry names LM3 and LMD3.
    ''' </summary>
    Private Sub image_ae_lm3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ae_lm3.MouseDown
        On Error Resume Next

        copy_files(3)
        Process.Start(My.Application.Info.DirectoryPath & "\m\3\Launch_Story.exe")
        ' Without this check, a failed copy or launch would still be recorded as a run, because On
        ' Error Resume Next keeps going.
        If Err.Number <> 0 Then Exit Sub

        Dim run_date As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""

        image_ae_lm3.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm3.ToolTip = "Last Run : " & run_date & ""

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LM3", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LMD3", "" & run_date & "")

    End Sub

    ''' <summary>
    ''' Opens quiz 13 for section id 3 and hides this window.
    ''' </summary>
    Private Sub image_ae_lq3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ae_lq3.MouseDown

        Dim obj_quiz As New Quiz
        obj_quiz.Show()

        obj_quiz.label_quiztitle.Content = "Pre Engagement - Planning 2"
        obj_quiz.lb_quiztorun.Content = "13" ' Pre engage
        obj_quiz.lb_section.Content = "Pre"
        obj_quiz.lb_sectionid.Content = "3"

        Me.Hide()

    End Sub

    ''' <summary>
    ''' Same steps as lesson 2, with folder m\4 and the registry names LM4 and LMD4.
    ''' </summary>
    Private Sub image_ae_lm4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ae_lm4.MouseDown
        On Error Resume Next

        copy_files(4)
        Process.Start(My.Application.Info.DirectoryPath & "\m\4\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        Dim run_date As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""

        image_ae_lm4.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm4.ToolTip = "Last Run : " & run_date & ""

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LM4", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Pre", "LMD4", "" & run_date & "")

    End Sub

    ''' <summary>
    ''' Opens quiz 14 for section id 4 and hides this window.
    ''' </summary>
    Private Sub image_ae_lq4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_ae_lq4.MouseDown

        Dim obj_quiz As New Quiz
        obj_quiz.Show()

        obj_quiz.label_quiztitle.Content = "Pre Engagement - Sales Cycle"
        obj_quiz.lb_quiztorun.Content = "14" ' Pre engage
        obj_quiz.lb_section.Content = "Pre"
        obj_quiz.lb_sectionid.Content = "4"

        Me.Hide()

    End Sub

    ''' <summary>
    ''' Closing opens a new AuditLearning, so this window is closed rather than left hidden.
    ''' </summary>
    Private Sub image_back_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back.MouseDown

        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs on every close, whether from image_back or the window frame. It does not cancel the
    ''' close, so this window ends and a fresh AuditLearning replaces it.
    ''' </summary>
    Private Sub AuditPreEngagement_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim obj As New AuditLearning
        obj.Show()


    End Sub

    ''' <summary>
    ''' Hiding instead of closing skips the Closing handler, so moving to AuditConcluding does not
    ''' also open AuditLearning.
    ''' </summary>
    Private Sub image_audit_concluding_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_audit_concluding.MouseDown

        Dim obj_auditconcluding As New AuditConcluding
        obj_auditconcluding.Show()

        Me.Hide()

    End Sub

    ''' <summary>
    ''' Same pattern as the concluding link: a new AuditExecution is shown and this window is only
    ''' hidden.
    ''' </summary>
    Private Sub image_audit_execution_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_audit_execution.MouseDown

        Dim obj_auditexecution As New AuditExecution
        obj_auditexecution.Show()
        Me.Hide()

    End Sub

    ''' <summary>
    ''' check_registry must follow InitializeComponent, because it sets the Source and ToolTip of
    ''' image controls that InitializeComponent creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        check_registry()

    End Sub

End Class
