' Shows four model audit file panels and unlocks each one when a per-user registry value under a
' fixed key reads "YES". The flags are read once into fields while the window is built. The
' constructor then swaps in the unlocked icon and tooltip for each set flag. Clicking an unlocked
' icon moves its panel to the canvas origin, and that panel's back image moves it to (1000, 1000).
' Labels inside the panels open PDFs from a maf folder under the application directory, and
' closing the window opens a new AuditLearning window.
Imports System.Data
Imports System.Data.SQLite
Imports System.IO
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging

Public Class MAF_Pre

    ''' <summary>
    ''' Registry.GetValue returns Nothing when either the key or the named value is missing, so
    ''' every later test treats an absent entry as locked. Field initializers run before the body of
    ''' Sub New, so all four flags are set before find_open_standards reads them. They are never
    ''' re-read, so registry changes made while the window is open are not seen.
    ''' </summary>
    Dim a11 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "11", Nothing)
    Dim a12 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "12", Nothing)
    Dim a13 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "13", Nothing)
    Dim a14 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "14", Nothing)

    ''' <summary>
    ''' Folder the application runs from. Each PDF path below is built from it, for example appPath
    ''' C:\App gives C:\App/maf/10.10.pdf, and Windows accepts the mixed separators.
    ''' </summary>
    Dim appPath = My.Application.Info.DirectoryPath

    Sub New()
        InitializeComponent()

        ' This must come after InitializeComponent, because the image_af_ controls it changes only
        ' exist once the XAML has loaded.
        find_open_standards()
    End Sub

    ''' <summary>
    ''' Changes only the entries whose flag is "YES". A locked entry keeps the image and tooltip set
    ''' in XAML, and nothing here reverts an entry that was already unlocked.
    ''' </summary>
    Private Sub find_open_standards()
        ' The late-bound comparison treats Nothing as an empty string, so a missing value gives
        ' False rather than an error.
        If a11 = "YES" Then
            image_af_11.Source = New BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", UriKind.Relative))
            image_af_11.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a12 = "YES" Then
            image_af_12.Source = New BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", UriKind.Relative))
            image_af_12.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a13 = "YES" Then
            image_af_13.Source = New BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", UriKind.Relative))
            image_af_13.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a14 = "YES" Then
            image_af_14.Source = New BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", UriKind.Relative))
            image_af_14.ToolTip = "You have unlocked this Model Audit File"
        End If
    End Sub

    ''' <summary>
    ''' Sets only Left, leaving each panel's Top unchanged, unlike the per-panel back handlers,
    ''' which set both coordinates.
    ''' </summary>
    Private Sub reset_af_canvas()
        MAF11.SetValue(Canvas.LeftProperty, 1000.0)
        MAF12.SetValue(Canvas.LeftProperty, 1000.0)
        MAF13.SetValue(Canvas.LeftProperty, 1000.0)
        MAF14.SetValue(Canvas.LeftProperty, 1000.0)
    End Sub

    ''' <summary>
    ''' The icon can be clicked even while locked, so the cached flag is checked again here and a
    ''' locked click does nothing.
    ''' </summary>
    Private Sub image_af_11_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_11.MouseDown
        If a11 = "YES" Then
            ' Both coordinates are set to 0 because the back handler moved Left and Top to 1000,
            ' and setting only one would leave the panel displaced.
            MAF11.SetValue(Canvas.LeftProperty, 0.0)
            MAF11.SetValue(Canvas.TopProperty, 0.0)
        End If
    End Sub

    Private Sub image_af_12_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_12.MouseDown
        If a12 = "YES" Then
            MAF12.SetValue(Canvas.LeftProperty, 0.0)
            MAF12.SetValue(Canvas.TopProperty, 0.0)
        End If
    End Sub

    Private Sub image_af_13_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_13.MouseDown
        If a13 = "YES" Then
            MAF13.SetValue(Canvas.LeftProperty, 0.0)
            MAF13.SetValue(Canvas.TopProperty, 0.0)
        End If
    End Sub

    Private Sub image_af_14_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_14.MouseDown
        If a14 = "YES" Then
            MAF14.SetValue(Canvas.LeftProperty, 0.0)
            MAF14.SetValue(Canvas.TopProperty, 0.0)
        End If
    End Sub

    ''' <summary>
    ''' Closing opens a new AuditLearning, so this window is closed rather than left hidden.
    ''' </summary>
    Private Sub image_back_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back.MouseDown
        ' Close raises the Closing event, and MAF_Pre_Closing below does the switch back to
        ' AuditLearning.
        Me.Close()
    End Sub

    ''' <summary>
    ''' The close is never cancelled, so it goes ahead after a new AuditLearning instance is created
    ''' and shown. Each close creates a fresh instance rather than reusing an earlier one.
    ''' </summary>
    Private Sub MAF_Pre_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        Dim open_al As New AuditLearning
        ' Show runs before Hide, so an application window stays visible throughout the switch.
        open_al.Show() : Me.Hide()
    End Sub

    ''' <summary>
    ''' Label handlers in the MAF11 panel, lbl_maf11_1 to lbl_maf11_9, open the nine files 10.10 to
    ''' 10.60 in that order.
    ''' </summary>
    Private Sub lbl_maf11_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_1.MouseDown
        ' Any failure in Process.Start, such as a missing file or no program registered for PDFs,
        ' is swallowed, so the click then does nothing and shows no message.
        On Error Resume Next
        ' With a file path, Process.Start opens the file in the program Windows associates with
        ' .pdf, not in this window.
        Process.Start("" & appPath & "/maf/10.10.pdf")
    End Sub

    Private Sub lbl_maf11_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.20.pdf")
    End Sub

    Private Sub lbl_maf11_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.21.pdf")
    End Sub

    Private Sub lbl_maf11_4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_4.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.31.pdf")
    End Sub

    Private Sub lbl_maf11_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_5.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.40.pdf")
    End Sub

    Private Sub lbl_maf11_6_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_6.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.50.pdf")
    End Sub

    Private Sub lbl_maf11_7_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_7.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.51.pdf")
    End Sub

    Private Sub lbl_maf11_8_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_8.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.52.pdf")
    End Sub

    Private Sub lbl_maf11_9_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_9.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.60.pdf")
    End Sub

    ''' <summary>
    ''' The MAF12 labels keep counting from the previous panel, starting at 10. Labels 10 to 18
    ''' reopen the same nine files as the MAF11 panel, so 10.10.pdf is reached from both lbl_maf11_1
    ''' and lbl_maf12_10.
    ''' </summary>
    Private Sub lbl_maf12_10_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_10.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.10.pdf")
    End Sub

    Private Sub lbl_maf12_11_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_11.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.20.pdf")
    End Sub

    Private Sub lbl_maf12_12_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_12.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.21.pdf")
    End Sub

    Private Sub lbl_maf12_13_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_13.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.31.pdf")
    End Sub

    Private Sub lbl_maf12_14_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_14.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.40.pdf")
    End Sub

    Private Sub lbl_maf12_15_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_15.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.50.pdf")
    End Sub

    Private Sub lbl_maf12_16_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_16.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.51.pdf")
    End Sub

    Private Sub lbl_maf12_17_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_17.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.52.pdf")
    End Sub

    Private Sub lbl_maf12_18_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_18.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/10.60.pdf")
    End Sub

    ''' <summary>
    ''' Labels 19 to 21 are the only MAF12 entries that go beyond the MAF11 set, adding 11.10, 11.20
    ''' and 11.30.
    ''' </summary>
    Private Sub lbl_maf12_19_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_19.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.10.pdf")
    End Sub

    Private Sub lbl_maf12_20_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_20.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.20.pdf")
    End Sub

    Private Sub lbl_maf12_21_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_21.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.30.pdf")
    End Sub

    ''' <summary>
    ''' The MAF13 labels, 22 to 30, start with the same three 11.x files that end the MAF12 panel.
    ''' They then open 11.40 and 11.60, skipping 11.50 and 11.51, and end with the 12.x files.
    ''' </summary>
    Private Sub lbl_maf13_22_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_22.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.10.pdf")
    End Sub

    Private Sub lbl_maf13_23_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_23.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.20.pdf")
    End Sub

    Private Sub lbl_maf13_24_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_24.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.30.pdf")
    End Sub

    Private Sub lbl_maf13_25_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_25.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.40.pdf")
    End Sub

    Private Sub lbl_maf13_26_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_26.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.60.pdf")
    End Sub

    ''' <summary>
    ''' From here to label 30 the MAF13 panel opens the only 12.x files in the window: 12.10, 12.20,
    ''' 12.21 and 12.30.
    ''' </summary>
    Private Sub lbl_maf13_27_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_27.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/12.10.pdf")
    End Sub

    Private Sub lbl_maf13_28_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_28.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/12.20.pdf")
    End Sub

    Private Sub lbl_maf13_29_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_29.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/12.21.pdf")
    End Sub

    Private Sub lbl_maf13_30_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_30.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/12.30.pdf")
    End Sub

    ''' <summary>
    ''' The MAF14 labels, 31 to 37, open 11.10 through 11.60 in order. This includes 11.50 and
    ''' 11.51, which only this panel opens.
    ''' </summary>
    Private Sub lbl_maf14_31_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_31.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.10.pdf")
    End Sub

    Private Sub lbl_maf14_32_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_32.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.20.pdf")
    End Sub

    Private Sub lbl_maf14_33_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_33.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.30.pdf")
    End Sub

    Private Sub lbl_maf14_34_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_34.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.40.pdf")
    End Sub

    ''' <summary>
    ''' Labels 35 and 36 open 11.50 and 11.51, the two files that no other panel's labels open.
    ''' </summary>
    Private Sub lbl_maf14_35_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_35.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.50.pdf")
    End Sub

    Private Sub lbl_maf14_36_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_36.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.51.pdf")
    End Sub

    Private Sub lbl_maf14_37_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_37.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/11.60.pdf")
    End Sub

    ''' <summary>
    ''' Moves the panel to (1000, 1000), which the matching image_af_ click handler undoes by
    ''' setting both coordinates back to 0. The unlock flag is not checked here, since the panel can
    ''' only have been moved to the origin while unlocked.
    ''' </summary>
    Private Sub image_back_11_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_11.MouseDown
        MAF11.SetValue(Canvas.LeftProperty, 1000.0)
        MAF11.SetValue(Canvas.TopProperty, 1000.0)
    End Sub

    ''' <summary>
    ''' Same as the MAF11 back handler but for MAF12. Its position is independent of the other
    ''' panels, so several panels can be at the origin at once.
    ''' </summary>
    Private Sub image_back_12_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_12.MouseDown
        MAF12.SetValue(Canvas.LeftProperty, 1000.0)
        MAF12.SetValue(Canvas.TopProperty, 1000.0)
    End Sub

    Private Sub image_back_13_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_13.MouseDown
        MAF13.SetValue(Canvas.LeftProperty, 1000.0)
        MAF13.SetValue(Canvas.TopProperty, 1000.0)
    End Sub

    ''' <summary>
    ''' Last of the four back handlers. Like the others, it does not close the window, so image_back
    ''' is the only control that leads back to AuditLearning.
    ''' </summary>
    Private Sub image_back_14_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_14.MouseDown
        MAF14.SetValue(Canvas.LeftProperty, 1000.0)
        MAF14.SetValue(Canvas.TopProperty, 1000.0)
    End Sub

End Class
