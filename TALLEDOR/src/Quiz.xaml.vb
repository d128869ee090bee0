Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Input
Public Class Quiz


    ''' <summary>
    ''' Starts with the continue image hidden and loads a local placeholder page into the quiz
    ''' browser. It also sends the second browser to an online-check page, and that page's load
    ''' decides whether the quiz itself is requested.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        image_continue.Visibility = System.Windows.Visibility.Hidden
        webbrowser_quiz.Navigate(New Uri(My.Application.Info.DirectoryPath + "\blankloading.html"))
        wb_quiz_onlinecheck.Navigate(New Uri("http://online.quizservice.example/v2/onlinecheck.cgi"))

    End Sub

    ''' <summary>
    ''' Clicking the continue image closes the window, which runs the Closing handler below.
    ''' </summary>
    Private Sub image_continue_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_continue.MouseDown
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' On closing, the quiz browser is pointed at a local finishing page and a new AuditLearning
    ''' window is shown; the close is never cancelled.
    ''' </summary>
    Private Sub Quiz_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        On Error Resume Next

        webbrowser_quiz.Navigate(New Uri(My.Application.Info.DirectoryPath + "\blankloadingfin.html"))
        Dim al As New AuditLearning
        al.Show()

    End Sub

    ''' <summary>
    ''' Runs when the online-check page finishes loading. Only if its HTML contains the text ONLINE
    ''' are the user details read and the quiz requested.
    ''' </summary>
    Private Sub wb_quiz_onlinecheck_LoadCompleted(sender As Object, e As System.Windows.Navigation.NavigationEventArgs) Handles wb_quiz_onlinecheck.LoadCompleted
        ' do something with the HTML document
        On Error Resume Next
        Dim document = wb_quiz_onlinecheck.Document
        Dim innerhtml = document.documentElement.InnerHtml

        If innerhtml.contains("ONLINE") Then
            ' Reads the stored name, email, install key, company and client key from the current
            ' user's registry; a missing value comes back as Nothing.
            Dim l_fn As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo", "FullName", Nothing)
            Dim l_fe As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo", "FullEmail", Nothing)
            Dim l_ik As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo", "InstallKey", Nothing)
            Dim l_com As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo", "Company", Nothing)
            Dim l_ck As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo", "ClientKey", Nothing)

            ' Builds the quiz request from the registry values and the quiz label's content.
            ' Company, name and email are URL-encoded, while the install key, quiz id and client
            ' key are appended as they are.
            webbrowser_quiz.Navigate(New Uri("http://www.examportal.example/quiz\startexamdemo.cgi?ucompany=" + System.Net.WebUtility.UrlEncode(l_com) + "&u=" + System.Net.WebUtility.UrlEncode(l_fn) + "&e=" + System.Net.WebUtility.UrlEncode(l_fe) + "&installkey=" + l_ik + "&wid=" & lb_quiztorun.Content & "&clientkey=" & l_ck & ""))
        End If
    End Sub

    ''' <summary>
    ''' Fires for every page the quiz browser loads, including the local placeholder pages; only a
    ''' page containing PASSED records a result.
    ''' </summary>
    Private Sub webbrowser_quiz_LoadCompleted(sender As Object, e As System.Windows.Navigation.NavigationEventArgs) Handles webbrowser_quiz.LoadCompleted
        ' do something with the HTML document
        On Error Resume Next
        Dim document = webbrowser_quiz.Document
        Dim innerhtml = document.documentElement.InnerHtml
        If innerhtml.contains("PASSED") Then
            Dim vArray() As String
            ' With text like A##########B##########C, the split gives vArray(1) as B, the part
            ' after the first marker.
            vArray = Split(innerhtml, "##########")

            Dim kelvin As String = vArray(1)
            If kelvin Is Nothing Then
                kelvin = ""
            End If
            Dim vArray2() As String
            vArray2 = Split(kelvin, "#")

            ' Day and month are not zero-padded, so the fifth of March starts as 5/3/ followed by
            ' the year and the time of day.
            Dim date_complete As String = DateTime.Now.Day & "/" & DateTime.Now.Month & "/" & DateTime.Now.Year & " " & TimeOfDay & ""
            If date_complete Is Nothing Then
                date_complete = ""
            End If
            ' Under a subkey named after the section label, four values keyed by the section id
            ' record the pass. For section id 3 these are LQ3 and PA3 set to YES, and LQD3 and
            ' PAD3 holding the completion time.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\" & lb_section.Content & "", "LQ" & lb_sectionid.Content & "", "YES")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\" & lb_section.Content & "", "PA" & lb_sectionid.Content & "", "YES")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\" & lb_section.Content & "", "LQD" & lb_sectionid.Content & "", "" + date_complete)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\" & lb_section.Content & "", "PAD" & lb_sectionid.Content & "", "" + date_complete)
            ' The AuditFile subkey marks both the quiz id and the section name as YES.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "" & lb_quiztorun.Content & "", "YES")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "" & lb_section.Content & "", "YES")

            ' The continue image appears only after a pass has been written to the registry, so
            ' the click-to-close path is offered only then.
            image_continue.Visibility = System.Windows.Visibility.Visible
        End If
    End Sub


End Class
