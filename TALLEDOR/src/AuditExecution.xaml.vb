' Shows the Execution stage of an audit course: ten areas, each with a lesson icon, a quiz icon
' and a passed icon. The constructor restores each icon's state and tooltip from values under
' HKCU\Software\syrezo\Execution. Clicking a lesson icon has copy_files fill folder m\<area+4>
' from the m\tasks templates, starts Launch_Story.exe there, and then records the run in the
' registry. Clicking a quiz icon opens a Quiz window tagged with the section and area number, then
' hides this window. The back image and a real close go to AuditLearning; the stage images go to
' AuditConcluding or AuditPreEngagement.
Imports System.IO
Imports System.Windows.Media.Imaging

''' <summary>
''' The image controls image_ae_lm1..10, image_ae_lq1..10 and image_ae_lp1..10 are separate named
''' fields, so each area's code names its own controls instead of indexing them.
''' </summary>
Public Class AuditExecution

    Public Sub New()
        InitializeComponent()
        ' Must come after InitializeComponent, because check_registry writes to the image controls
        ' that InitializeComponent creates.
        check_registry()
    End Sub

    ''' <summary>
    ''' Restores the status icons from HKCU\Software\syrezo\Execution. For area i it reads
    ''' LM&lt;i&gt;/LMD&lt;i&gt; (lesson run and its date), LQ&lt;i&gt;/LQD&lt;i&gt; (quiz attempted
    ''' and its date) and PA&lt;i&gt;/PAD&lt;i&gt; (passed and its date). For i = 3 the names are
    ''' LM3, LMD3, LQ3, LQD3, PA3 and PAD3.
    ''' </summary>
    Public Sub check_registry()
        ' A failing registry read or image load only skips that statement, so one bad value does
        ' not stop the other areas from being restored.
        On Error Resume Next
        Dim i As Integer = 0
        ' Areas are numbered 1 to 10, matching the digit suffix of both the registry value names
        ' and the image control names.
        For i = 1 To 10
            ' Each pass builds new arrays with upper bound i, and only element i is used. Nothing
            ' carries over from earlier passes.
            Dim lm(i) As Object
            Dim lmd(i) As Object
            Dim lq(i) As Object
            Dim lqd(i) As Object
            Dim pa(i) As Object
            Dim pad(i) As Object

            ' The last argument is the default, so a missing value gives Nothing. That leaves the
            ' icon for this area as it was set in XAML.
            lm(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LM" & i & "", Nothing)
            lmd(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LMD" & i & "", Nothing)
            lq(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LQ" & i & "", Nothing)
            lqd(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LQD" & i & "", Nothing)
            pa(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "PA" & i & "", Nothing)
            pad(i) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "PAD" & i & "", Nothing)

            ' Only one of these ten blocks matches on each pass. That block maps the values just
            ' read onto area i's own controls.
            If (i = 1) Then
                ' The Object is compared late-bound with the string. A missing value (Nothing)
                ' does not equal "YES", so no icon is changed and no tooltip is set.
                If (lm(i) = "YES") Then
                    image_ae_lm1.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    ' The stored date text is shown as it is. If LMD is missing while LM is "YES",
                    ' the tooltip ends after the colon.
                    image_ae_lm1.ToolTip = "Last Run : " & lmd(i) & ""
                End If
                ' No code in this class writes LQ or PA values. This class only reads them here to
                ' show quiz attempts and passes.
                If (lq(i) = "YES") Then
                    image_ae_lq1.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq1.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If
                ' A passed area gets the check icon, unlike the blue icon used for a lesson run or
                ' a quiz attempt.
                If (pa(i) = "YES") Then
                    image_ae_lp1.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp1.ToolTip = "Passed on : " & pad(i) & ""
                End If
            End If

            ' Area 2 reads LM2/LQ2/PA2 and their dates in the same way as area 1.
            If (i = 2) Then
                If (lm(i) = "YES") Then
                    image_ae_lm2.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm2.ToolTip = "Last Run : " & lmd(i) & ""
                End If
                If (lq(i) = "YES") Then
                    image_ae_lq2.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq2.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If
                If (pa(i) = "YES") Then
                    image_ae_lp2.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp2.ToolTip = "Passed on : " & pad(i) & ""
                End If
            End If

            ' Area 3 uses the same pattern with suffix 3.
            If (i = 3) Then
                If (lm(i) = "YES") Then
                    image_ae_lm3.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm3.ToolTip = "Last Run : " & lmd(i) & ""
                End If
                If (lq(i) = "YES") Then
                    image_ae_lq3.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq3.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If
                If (pa(i) = "YES") Then
                    image_ae_lp3.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp3.ToolTip = "Passed on : " & pad(i) & ""
                End If
            End If

            ' Area 4 uses the same pattern with suffix 4.
            If (i = 4) Then
                If (lm(i) = "YES") Then
                    image_ae_lm4.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm4.ToolTip = "Last Run : " & lmd(i) & ""
                End If
                If (lq(i) = "YES") Then
                    image_ae_lq4.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq4.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If
                If (pa(i) = "YES") Then
                    image_ae_lp4.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp4.ToolTip = "Passed on : " & pad(i) & ""
                End If
            End If

            ' Area 5 uses the same pattern with suffix 5.
            If (i = 5) Then
                If (lm(i) = "YES") Then
                    image_ae_lm5.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm5.ToolTip = "Last Run : " & lmd(i) & ""
                End If
                If (lq(i) = "YES") Then
                    image_ae_lq5.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq5.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If
                If (pa(i) = "YES") Then
                    image_ae_lp5.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp5.ToolTip = "Passed on : " & pad(i) & ""
                End If
            End If

            ' Area 6 uses the same pattern with suffix 6.
            If (i = 6) Then
                If (lm(i) = "YES") Then
                    image_ae_lm6.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm6.ToolTip = "Last Run : " & lmd(i) & ""
                End If
                If (lq(i) = "YES") Then
                    image_ae_lq6.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq6.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If
                If (pa(i) = "YES") Then
                    image_ae_lp6.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp6.ToolTip = "Passed on : " & pad(i) & ""
                End If
            End If

            ' Area 7 uses the same pattern with suffix 7.
            If (i = 7) Then
                If (lm(i) = "YES") Then
                    image_ae_lm7.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm7.ToolTip = "Last Run : " & lmd(i) & ""
                End If
                If (lq(i) = "YES") Then
                    image_ae_lq7.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq7.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If
                If (pa(i) = "YES") Then
                    image_ae_lp7.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp7.ToolTip = "Passed on : " & pad(i) & ""
                End If
            End If

            ' Area 8 uses the same pattern with suffix 8.
            If (i = 8) Then
                If (lm(i) = "YES") Then
                    image_ae_lm8.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm8.ToolTip = "Last Run : " & lmd(i) & ""
                End If
                If (lq(i) = "YES") Then
                    image_ae_lq8.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq8.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If
                If (pa(i) = "YES") Then
                    image_ae_lp8.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp8.ToolTip = "Passed on : " & pad(i) & ""
                End If
            End If

            ' Area 9 uses the same pattern with suffix 9.
            If (i = 9) Then
                If (lm(i) = "YES") Then
                    image_ae_lm9.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm9.ToolTip = "Last Run : " & lmd(i) & ""
                End If
                If (lq(i) = "YES") Then
                    image_ae_lq9.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq9.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If
                If (pa(i) = "YES") Then
                    image_ae_lp9.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp9.ToolTip = "Passed on : " & pad(i) & ""
                End If
            End If

            ' Area 10 is the last pass. Its names end in "10", for example LMD10 and
            ' image_ae_lp10.
            If (i = 10) Then
                If (lm(i) = "YES") Then
                    image_ae_lm10.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lm10.ToolTip = "Last Run : " & lmd(i) & ""
                End If
                If (lq(i) = "YES") Then
                    image_ae_lq10.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
                    image_ae_lq10.ToolTip = "Last Attempt : " & lqd(i) & ""
                End If
                If (pa(i) = "YES") Then
                    image_ae_lp10.Source = New BitmapImage(New Uri("/images/cursors/icon_check.png", UriKind.Relative))
                    image_ae_lp10.ToolTip = "Passed on : " & pad(i) & ""
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Closing this window always opens AuditLearning. Navigation to other pages uses Hide, which
    ''' does not raise Closing, so only a real close or the back image reaches here.
    ''' </summary>
    Private Sub AuditExecution_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' A new AuditLearning is created on every close. Nothing here cancels the close, so this
        ' window still closes afterwards.
        Dim learningWindow As New AuditLearning
        learningWindow.Show()
    End Sub

    Private Sub image_back_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_back.MouseDown
        ' Closing opens AuditLearning, so this window is closed rather than left hidden.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills folder m\&lt;id&gt; under the application directory with the launcher and story files
    ''' from m\tasks. It then turns every .bin file under that folder's story_content into .swf.
    ''' Callers pass an Integer, which becomes the id string, for example 7 becomes m\7.
    ''' </summary>
    Private Sub copy_files(id As String)
        ' The launcher executable is restored from 1.bin on every lesson click, so each run gets
        ' its files from the shared templates.
        FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\1.bin", My.Application.Info.DirectoryPath & "\m\" & id & "\Launch_Story.exe")

        ' The story, its loader settings and its metadata come from the same m\tasks templates for
        ' every area. Only the story_content folder differs between areas.
        FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\2.bin", My.Application.Info.DirectoryPath & "\m\" & id & "\story.swf")
        FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\2.t", My.Application.Info.DirectoryPath & "\m\" & id & "\loader.ini")
        FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\3.t", My.Application.Info.DirectoryPath & "\m\" & id & "\meta.xml")
        ' Any of these copies throws if the source is missing or the destination folder does not
        ' exist. The caller's error handling then ends copy_files before the renames run.
        FileCopy(My.Application.Info.DirectoryPath & "\m\tasks\syrezo_ico.ico", My.Application.Info.DirectoryPath & "\m\" & id & "\syrezo_ico.ico")

        ' story_content must already exist inside m\<id>, or GetFiles throws. This method copies
        ' nothing into that folder; it only renames files already there.
        Dim Dir As String = My.Application.Info.DirectoryPath & "\m\" & id & "\story_content"
        Dim FileType As String = "*.bin"
        ' AllDirectories finds .bin files in nested folders too. After the first successful run no
        ' .bin files remain, so later runs rename nothing.
        For Each strFile As String In System.IO.Directory.GetFiles(Dir, FileType, SearchOption.AllDirectories)
            Dim newName As String = strFile
            ' Replace changes every ".bin" in the full path, not just the extension. For example,
            ' story_content\s\slide1.bin becomes story_content\s\slide1.swf.
            newName = newName.Replace(".bin", ".swf")
            ' Rename moves each file in place under its new name. It throws if a file with the
            ' .swf name already exists.
            FileSystem.Rename(strFile, newName)
        Next
    End Sub

    Private Sub image_ae_lm1_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lm1.MouseDown
        ' An error inside copy_files ends that call, and execution resumes here at the next
        ' statement. The launcher is still started, but the run is recorded only when copying and
        ' launching both succeeded.
        On Error Resume Next
        ' Lesson folders are offset by four from the area number, so area 1 uses m\5 and area 10
        ' uses m\14.
        copy_files(5)
        ' The path must match the folder passed to copy_files one line above.
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\m\5\Launch_Story.exe")
        ' Err.Number is not cleared by a later successful statement. A failure in copy_files
        ' therefore still stops the recording here, even if the launch succeeded.
        If Err.Number <> 0 Then Exit Sub

        ' Builds day/month/year without zero padding, then the time from TimeOfDay as text in the
        ' current culture. check_registry later shows this same text in the tooltip.
        Dim last_run As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""
        image_ae_lm1.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm1.ToolTip = "Last Run : " & last_run & ""
        ' Writing LM1 as "YES" and LMD1 as the time is what lets check_registry restore this icon
        ' and tooltip when the window is opened again.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LM1", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LMD1", "" & last_run & "")
    End Sub

    Private Sub image_ae_lq1_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lq1.MouseDown
        ' The quiz is configured through its own labels. label_quiztitle is the heading shown, and
        ' lb_quiztorun and lb_sectionid both carry the area number.
        Dim quizWindow As New Quiz
        quizWindow.Show()
        quizWindow.label_quiztitle.Content = "Execution - PP&E"
        ' Area 1 passes "1" for both the quiz number and the section id. The other nine quiz
        ' handlers follow this rule with their own area number.
        quizWindow.lb_quiztorun.Content = "1"
        quizWindow.lb_section.Content = "Execution"
        quizWindow.lb_sectionid.Content = "1"
        ' Hide rather than Close, so the Closing handler does not also open AuditLearning while
        ' the quiz is shown.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Area 2 runs the lesson in folder m\6 (2 + 4) and records LM2/LMD2 only if no error occurred.
    ''' </summary>
    Private Sub image_ae_lm2_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lm2.MouseDown
        On Error Resume Next
        copy_files(6)
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\m\6\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        Dim last_run As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""
        image_ae_lm2.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm2.ToolTip = "Last Run : " & last_run & ""
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LM2", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LMD2", "" & last_run & "")
    End Sub

    ''' <summary>
    ''' Area 2's quiz uses quiz number and section id "2" under section "Execution".
    ''' </summary>
    Private Sub image_ae_lq2_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lq2.MouseDown
        Dim quizWindow As New Quiz
        quizWindow.Show()
        quizWindow.label_quiztitle.Content = "Execution - Inventory"
        quizWindow.lb_quiztorun.Content = "2"
        quizWindow.lb_section.Content = "Execution"
        quizWindow.lb_sectionid.Content = "2"
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Area 3 runs the lesson in folder m\7 and records LM3/LMD3, the values read back for i = 3.
    ''' </summary>
    Private Sub image_ae_lm3_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lm3.MouseDown
        On Error Resume Next
        copy_files(7)
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\m\7\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        Dim last_run As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""
        image_ae_lm3.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm3.ToolTip = "Last Run : " & last_run & ""
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LM3", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LMD3", "" & last_run & "")
    End Sub

    ''' <summary>
    ''' Area 3's quiz passes "3" as the quiz number and the section id.
    ''' </summary>
    Private Sub image_ae_lq3_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lq3.MouseDown
        Dim quizWindow As New Quiz
        quizWindow.Show()
        quizWindow.label_quiztitle.Content = "Execution - Receivables"
        quizWindow.lb_quiztorun.Content = "3"
        quizWindow.lb_section.Content = "Execution"
        quizWindow.lb_sectionid.Content = "3"
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Area 4 uses folder m\8 and records LM4/LMD4.
    ''' </summary>
    Private Sub image_ae_lm4_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lm4.MouseDown
        On Error Resume Next
        copy_files(8)
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\m\8\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        Dim last_run As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""
        image_ae_lm4.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm4.ToolTip = "Last Run : " & last_run & ""
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LM4", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LMD4", "" & last_run & "")
    End Sub

    ''' <summary>
    ''' Area 4's quiz passes "4" as the quiz number and the section id.
    ''' </summary>
    Private Sub image_ae_lq4_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lq4.MouseDown
        Dim quizWindow As New Quiz
        quizWindow.Show()
        quizWindow.label_quiztitle.Content = "Execution - Cash"
        quizWindow.lb_quiztorun.Content = "4"
        quizWindow.lb_section.Content = "Execution"
        quizWindow.lb_sectionid.Content = "4"
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Area 5 uses folder m\9 and records LM5/LMD5.
    ''' </summary>
    Private Sub image_ae_lm5_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lm5.MouseDown
        On Error Resume Next
        copy_files(9)
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\m\9\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        Dim last_run As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""
        image_ae_lm5.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm5.ToolTip = "Last Run : " & last_run & ""
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LM5", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LMD5", "" & last_run & "")
    End Sub

    ''' <summary>
    ''' Area 5's quiz passes "5" as the quiz number and the section id.
    ''' </summary>
    Private Sub image_ae_lq5_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lq5.MouseDown
        Dim quizWindow As New Quiz
        quizWindow.Show()
        quizWindow.label_quiztitle.Content = "Execution - Investments"
        quizWindow.lb_quiztorun.Content = "5"
        quizWindow.lb_section.Content = "Execution"
        quizWindow.lb_sectionid.Content = "5"
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Area 6 uses folder m\10 and records LM6/LMD6.
    ''' </summary>
    Private Sub image_ae_lm6_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lm6.MouseDown
        On Error Resume Next
        copy_files(10)
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\m\10\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        Dim last_run As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""
        image_ae_lm6.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm6.ToolTip = "Last Run : " & last_run & ""
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LM6", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LMD6", "" & last_run & "")
    End Sub

    ''' <summary>
    ''' Area 6's quiz passes "6" as the quiz number and the section id.
    ''' </summary>
    Private Sub image_ae_lq6_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lq6.MouseDown
        Dim quizWindow As New Quiz
        quizWindow.Show()
        quizWindow.label_quiztitle.Content = "Execution - Other Financial Liabilities"
        quizWindow.lb_quiztorun.Content = "6"
        quizWindow.lb_section.Content = "Execution"
        quizWindow.lb_sectionid.Content = "6"
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Area 7 uses folder m\11 and records LM7/LMD7.
    ''' </summary>
    Private Sub image_ae_lm7_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lm7.MouseDown
        On Error Resume Next
        copy_files(11)
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\m\11\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        Dim last_run As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""
        image_ae_lm7.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm7.ToolTip = "Last Run : " & last_run & ""
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LM7", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LMD7", "" & last_run & "")
    End Sub

    ''' <summary>
    ''' Area 7's quiz passes "7" as the quiz number and the section id.
    ''' </summary>
    Private Sub image_ae_lq7_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lq7.MouseDown
        Dim quizWindow As New Quiz
        quizWindow.Show()
        quizWindow.label_quiztitle.Content = "Execution - Payables/Provisions"
        quizWindow.lb_quiztorun.Content = "7"
        quizWindow.lb_section.Content = "Execution"
        quizWindow.lb_sectionid.Content = "7"
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Area 8 uses folder m\12 and records LM8/LMD8.
    ''' </summary>
    Private Sub image_ae_lm8_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lm8.MouseDown
        On Error Resume Next
        copy_files(12)
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\m\12\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        Dim last_run As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""
        image_ae_lm8.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm8.ToolTip = "Last Run : " & last_run & ""
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LM8", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LMD8", "" & last_run & "")
    End Sub

    ''' <summary>
    ''' Area 8's quiz passes "8" as the quiz number and the section id.
    ''' </summary>
    Private Sub image_ae_lq8_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lq8.MouseDown
        Dim quizWindow As New Quiz
        quizWindow.Show()
        quizWindow.label_quiztitle.Content = "Execution - Revenue"
        quizWindow.lb_quiztorun.Content = "8"
        quizWindow.lb_section.Content = "Execution"
        quizWindow.lb_sectionid.Content = "8"
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Area 9 uses folder m\13 and records LM9/LMD9.
    ''' </summary>
    Private Sub image_ae_lm9_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lm9.MouseDown
        On Error Resume Next
        copy_files(13)
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\m\13\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        Dim last_run As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""
        image_ae_lm9.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm9.ToolTip = "Last Run : " & last_run & ""
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LM9", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LMD9", "" & last_run & "")
    End Sub

    ''' <summary>
    ''' Area 9's quiz passes "9" as the quiz number and the section id.
    ''' </summary>
    Private Sub image_ae_lq9_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lq9.MouseDown
        Dim quizWindow As New Quiz
        quizWindow.Show()
        quizWindow.label_quiztitle.Content = "Execution - Cost of Sales"
        quizWindow.lb_quiztorun.Content = "9"
        quizWindow.lb_section.Content = "Execution"
        quizWindow.lb_sectionid.Content = "9"
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Area 10 uses folder m\14, the highest lesson folder reached from this window, and records
    ''' LM10/LMD10.
    ''' </summary>
    Private Sub image_ae_lm10_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lm10.MouseDown
        On Error Resume Next
        copy_files(14)
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\m\14\Launch_Story.exe")
        If Err.Number <> 0 Then Exit Sub

        Dim last_run As String = Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & TimeOfDay & ""
        image_ae_lm10.Source = New BitmapImage(New Uri("/images/cursors/icon_blue.png", UriKind.Relative))
        image_ae_lm10.ToolTip = "Last Run : " & last_run & ""
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LM10", "YES")
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\Execution", "LMD10", "" & last_run & "")
    End Sub

    ''' <summary>
    ''' Area 10's quiz passes "10" as the quiz number and the section id, matching the suffix
    ''' check_registry reads.
    ''' </summary>
    Private Sub image_ae_lq10_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ae_lq10.MouseDown
        Dim quizWindow As New Quiz
        quizWindow.Show()
        quizWindow.label_quiztitle.Content = "Execution - Operative Expenses"
        quizWindow.lb_quiztorun.Content = "10"
        quizWindow.lb_section.Content = "Execution"
        quizWindow.lb_sectionid.Content = "10"
        Me.Hide()
    End Sub

    ''' <summary>
    ''' A new AuditConcluding is created on each click. This window is only hidden, so Closing and
    ''' its AuditLearning window are not triggered.
    ''' </summary>
    Private Sub image_audit_concluding_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_audit_concluding.MouseDown
        Dim concludingWindow As New AuditConcluding
        concludingWindow.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Works like the concluding link: a new AuditPreEngagement is shown and this window is hidden,
    ''' not closed.
    ''' </summary>
    Private Sub image_audit_preengagement_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_audit_preengagement.MouseDown
        Dim preEngagementWindow As New AuditPreEngagement
        preEngagementWindow.Show()
        Me.Hide()
    End Sub
End Class
