' Runs the startup splash. The constructor hides the broken-glass canvas, makes sure an install
' value exists under the syrezo registry key, then reads the three beandemo registry values. If
' any of those values is missing, the window opens getdemodetails and closes itself. Otherwise a
' 690 ms DispatcherTimer starts: its first tick shows the broken glass and plays a thud, and its
' second tick opens MainWindow and closes the splash. The two ticks share startupcount to tell
' which step to run.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports System.Windows.Threading.DispatcherTimer
Imports System.Media
Imports System.Windows.Media
Imports Microsoft.Win32

Public Class Intro
    Dim _mytimer As New Windows.Threading.DispatcherTimer 'system.windows.threading.dispatchertimer
    ''' <summary>
    ''' Counts timer ticks; tick 1 plays the sound, and tick 2, about 1380 ms after the start, ends
    ''' the splash.
    ''' </summary>
    Dim startupcount As Integer = 0 'count amount of times
    ''' <summary>
    ''' Application folder, used to build the path of audio\thud.wav.
    ''' </summary>
    Dim startupfolder = AppDomain.CurrentDomain.BaseDirectory
    Public Sub New()

        InitializeComponent()
        ' This call is required by the designer.

        AddHandler _mytimer.Tick, AddressOf dispatcherTimer_Tick
        ' The handler is attached and the interval set before demo_check can start the timer.
        _mytimer.Interval = New TimeSpan(0, 0, 0, 0, 690)

        ' Runs before demo_check so the glass canvas stays hidden until the first tick.
        setup_canvas() 'hide broken screen image
        check_registry()
        demo_check()


    End Sub


    Private Sub start_break_screen()
        _mytimer.Start()
    End Sub

    Private Sub setup_canvas()
        With canvas_brokenGlass
            .Margin = New Thickness(0, 0, 0, 0)
            .Width = 900
            .Height = 700
            .Visibility = Windows.Visibility.Hidden
        End With
        canvas_beanlogo.Visibility = Windows.Visibility.Visible
    End Sub
    Private Sub check_registry()
        ' Any registry error is skipped, so a failed read or write leaves the value unset without
        ' stopping the splash.
        On Error Resume Next
        Dim registryvalue As String
        registryvalue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo", "InstallKEY", Nothing)
        ' A missing value comes back as Nothing, which VB string comparison treats as equal to "",
        ' so both absent and empty values lead to creation.
        If (registryvalue = "") Then
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\syrezo")
            'create key - 
            Dim firststring As String
            Dim secondstring As String
            Dim thirdstring As String
            Dim fourthstring As String
            Dim fifthstring As String
            firststring = Int(Rnd() * Now.TimeOfDay.TotalMilliseconds) '4
            secondstring = Int(Rnd() * Now.TimeOfDay.TotalSeconds) '2
            thirdstring = Int(Rnd() * Now.TimeOfDay.TotalMinutes) '2
            fourthstring = Int(Rnd() * Now.TimeOfDay.TotalHours) '2
            fifthstring = Int(Rnd() * Now.TimeOfDay.TotalMilliseconds) '4
            ' Parts are joined out of order. If each Rnd returned 0.5 at 14:00 (50400000 ms, 50400
            ' s, 840 min, 14 h), the result would be 25200000-420-25200000-25200-7.
            Dim totalstring = "" + firststring + "-" + thirdstring + "-" + fifthstring + "-" + secondstring + "-" + fourthstring + ""
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\syrezo", "InstallKey", totalstring)
            registryvalue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo", "InstallKEY", Nothing)
        End If
    End Sub
    Private Sub demo_check()
        Dim registryvalue As String
        Dim name As String
        Dim email As String
        Dim company As String
        registryvalue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\beandemo", "demoName", Nothing)
        name = registryvalue
        registryvalue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\beandemo", "demoEmail", Nothing)
        email = registryvalue
        registryvalue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\beandemo", "demoCompany", Nothing)
        company = registryvalue
        ' Any one missing or empty value sends the user to getdemodetails instead of starting the
        ' timer.
        If name = "" Or email = "" Or company = "" Then
            canvas_beanlogo.Visibility = Windows.Visibility.Hidden
            Dim mainScreen = New getdemodetails()
            mainScreen.Show()
            Me.Close()
        Else
            start_break_screen()
        End If
    End Sub

    Private Sub dispatcherTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        canvas_brokenGlass.Visibility = Windows.Visibility.Visible 'show broken screen image
        ' Only the first tick plays the sound; later ticks just keep the glass visible.
        If startupcount = 0 Then
            Dim thud_sound As New System.Uri("" & startupfolder & "\audio\thud.wav")
            Dim mpSoundPlayer As New MediaPlayer
            mpSoundPlayer.Open(thud_sound)
            mpSoundPlayer.Play()
        End If
        startupcount = startupcount + 1
        ' The second tick disables the timer before opening MainWindow, so no further tick runs.
        If startupcount = 2 Then
            canvas_beanlogo.Visibility = Windows.Visibility.Hidden 'hide beanlogo
            canvas_brokenGlass.Visibility = Windows.Visibility.Hidden 'hide broken screen
            CommandManager.InvalidateRequerySuggested()
            _mytimer.IsEnabled = False


            Dim mainScreen = New MainWindow()
            mainScreen.Show()
            Me.Close()

        End If
    End Sub
End Class
