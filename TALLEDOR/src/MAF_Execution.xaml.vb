' Shows ten icons, each of which opens a detail panel of PDF links once its registry flag equals
' "YES" for the current user. The constructor reads the ten flags into a5 to a14, builds the
' controls, and then gives the unlocked icons a new image and tooltip. The flags are never read
' again, so a registry change shows only in a new window. An icon click moves its panel to the
' canvas origin only when its flag is "YES", a back image moves the panel to left 1000, and each
' label click starts one PDF from the maf folder beside the executable. Closing the window in any
' way opens a new AuditLearning window.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class MAF_Execution

    ''' <summary>
    ''' a5 to a14, named after the panels MAF5 to MAF14, hold the raw registry values "1" to "10"
    ''' of the execution quizzes, or Nothing when the key or value is missing. They are untyped, so
    ''' the "YES" tests below are late-bound comparisons.
    ''' </summary>
    Dim a5
    Dim a6
    Dim a7
    Dim a8
    Dim a9
    Dim a10
    Dim a11
    Dim a12
    Dim a13
    Dim a14

    ''' <summary>
    ''' Untyped, and set once in New to the folder that holds the running executable. Each PDF
    ''' handler joins it to a relative part, so lbl_maf5_1 asks for appPath &amp; "/maf/20.10.pdf".
    ''' Windows accepts the forward slashes, and &amp; turns the Object into a String.
    ''' </summary>
    Dim appPath

    Public Sub New()
        ' Value name "1", the PP&E quiz's number, drives icon image_af_1 and panel MAF5. The value
        ' name is the icon number, so image_af_10 reads "10". A missing value gives Nothing, which compares
        ' unequal to "YES", so the section stays locked. The value must be stored as a string,
        ' because a numeric value makes the late-bound comparison try to convert "YES" to a
        ' number, which throws. With the default Option Compare Binary the match is
        ' case-sensitive.
        a5 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "1", Nothing)
        a6 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "2", Nothing)
        a7 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "3", Nothing)
        a8 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "4", Nothing)
        ' Worked mapping: value name N lands in field a(N+4). For example, "5" fills a9, which
        ' gates icon image_af_5 and panel MAF9.
        a9 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "5", Nothing)
        a10 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "6", Nothing)
        a11 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "7", Nothing)
        a12 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "8", Nothing)
        a13 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "9", Nothing)
        ' All ten reads happen before InitializeComponent. They touch no control, so only
        ' find_open_standards and the icon handlers depend on them having finished.
        a14 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\syrezo\AuditFile", "10", Nothing)

        appPath = My.Application.Info.DirectoryPath
        InitializeComponent()
        ' Must follow InitializeComponent, which creates image_af_1 to image_af_10; called
        ' earlier, the first unlocked flag would reach a control that is still Nothing. It also
        ' needs the flags read above, and since it runs only here, the icons' look is fixed for
        ' the window's life.
        find_open_standards()
    End Sub

    ''' <summary>
    ''' Runs on every close, whether from image_back or the window's own close button. The event is
    ''' not cancelled, so after the menu opens this window still finishes closing; Hide only takes
    ''' it out of view first.
    ''' </summary>
    Private Sub MAF_Execution_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' A fresh AuditLearning is made on each close, and this window keeps no reference to it.
        Dim new_window As New AuditLearning()
        new_window.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Closing opens the learning menu, so this window is closed rather than left hidden.
    ''' </summary>
    Private Sub image_back_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back.MouseDown
        ' Close raises Closing before the window goes away, so the menu is shown from
        ' MAF_Execution_Closing. A panel left at the origin is not moved back first.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads a5 as it was loaded in New. When it is "YES", panel MAF5 is moved to the canvas
    ''' origin; otherwise the click does nothing and shows no message.
    ''' </summary>
    Private Sub image_af_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_1.MouseDown
        If a5 = "YES" Then
            ' CDbl is needed because Canvas.Left and Canvas.Top are Double dependency properties,
            ' and SetValue rejects a boxed Integer with an ArgumentException. Top is set too, so
            ' the panel lands at 0,0 whatever top it had before.
            MAF5.SetValue(Canvas.LeftProperty, CDbl(0))
            MAF5.SetValue(Canvas.TopProperty, CDbl(0))
        End If
    End Sub

    ''' <summary>
    ''' image_af_2 pairs with a6, value "2" and MAF6. Every icon here follows the same rule.
    ''' </summary>
    Private Sub image_af_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_2.MouseDown
        If a6 = "YES" Then
            MAF6.SetValue(Canvas.LeftProperty, CDbl(0))
            MAF6.SetValue(Canvas.TopProperty, CDbl(0))
        End If
    End Sub

    ''' <summary>
    ''' image_af_3 gates on a7, read from value "3". The lbl_maf7_ handlers below test no flag
    ''' themselves, so this check is the only gate on MAF7.
    ''' </summary>
    Private Sub image_af_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_3.MouseDown
        If a7 = "YES" Then
            MAF7.SetValue(Canvas.LeftProperty, CDbl(0))
            MAF7.SetValue(Canvas.TopProperty, CDbl(0))
        End If
    End Sub

    Private Sub image_af_4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_4.MouseDown
        If a8 = "YES" Then
            MAF8.SetValue(Canvas.LeftProperty, CDbl(0))
            MAF8.SetValue(Canvas.TopProperty, CDbl(0))
        End If
    End Sub

    ''' <summary>
    ''' image_af_5 reaches MAF9 through a9, value "5": the icon number plus four gives the panel and
    ''' field suffix, 5 + 4 = 9.
    ''' </summary>
    Private Sub image_af_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_5.MouseDown
        If a9 = "YES" Then
            MAF9.SetValue(Canvas.LeftProperty, CDbl(0))
            MAF9.SetValue(Canvas.TopProperty, CDbl(0))
        End If
    End Sub

    Private Sub image_af_6_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_6.MouseDown
        If a10 = "YES" Then
            MAF10.SetValue(Canvas.LeftProperty, CDbl(0))
            MAF10.SetValue(Canvas.TopProperty, CDbl(0))
        End If
    End Sub

    Private Sub image_af_7_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_7.MouseDown
        If a11 = "YES" Then
            MAF11.SetValue(Canvas.LeftProperty, CDbl(0))
            MAF11.SetValue(Canvas.TopProperty, CDbl(0))
        End If
    End Sub

    Private Sub image_af_8_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_8.MouseDown
        If a12 = "YES" Then
            MAF12.SetValue(Canvas.LeftProperty, CDbl(0))
            MAF12.SetValue(Canvas.TopProperty, CDbl(0))
        End If
    End Sub

    Private Sub image_af_9_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_9.MouseDown
        If a13 = "YES" Then
            MAF13.SetValue(Canvas.LeftProperty, CDbl(0))
            MAF13.SetValue(Canvas.TopProperty, CDbl(0))
        End If
    End Sub

    ''' <summary>
    ''' Last pair, and the only two-digit icon: image_af_10 uses a14, value "10", and MAF14, keeping
    ''' the plus-four offset.
    ''' </summary>
    Private Sub image_af_10_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_af_10.MouseDown
        If a14 = "YES" Then
            MAF14.SetValue(Canvas.LeftProperty, CDbl(0))
            MAF14.SetValue(Canvas.TopProperty, CDbl(0))
        End If
    End Sub

    ''' <summary>
    ''' Gives unlocked icons a distinct look. Each of the ten flags is tested on its own, so any mix
    ''' of unlocked icons is possible. An icon whose flag is not "YES" keeps whatever image and
    ''' tooltip it already had.
    ''' </summary>
    Private Sub find_open_standards()
        If a5 = "YES" Then
            ' Each unlocked icon gets its own new BitmapImage of the same file_audit_icon.png,
            ' given as a relative Uri under /images/auditlearning. The path must stay in step with
            ' where that image is kept in the project.
            image_af_1.Source = New Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", System.UriKind.Relative))
            ' The tooltip is written only on unlock, so all unlocked icons carry the same text.
            image_af_1.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a6 = "YES" Then
            image_af_2.Source = New Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", System.UriKind.Relative))
            image_af_2.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a7 = "YES" Then
            image_af_3.Source = New Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", System.UriKind.Relative))
            image_af_3.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a8 = "YES" Then
            image_af_4.Source = New Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", System.UriKind.Relative))
            image_af_4.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a9 = "YES" Then
            image_af_5.Source = New Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", System.UriKind.Relative))
            image_af_5.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a10 = "YES" Then
            image_af_6.Source = New Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", System.UriKind.Relative))
            image_af_6.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a11 = "YES" Then
            image_af_7.Source = New Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", System.UriKind.Relative))
            image_af_7.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a12 = "YES" Then
            image_af_8.Source = New Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", System.UriKind.Relative))
            image_af_8.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a13 = "YES" Then
            image_af_9.Source = New Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", System.UriKind.Relative))
            image_af_9.ToolTip = "You have unlocked this Model Audit File"
        End If
        If a14 = "YES" Then
            image_af_10.Source = New Windows.Media.Imaging.BitmapImage(New Uri("/images/auditlearning/file_audit_icon.png", System.UriKind.Relative))
            image_af_10.ToolTip = "You have unlocked this Model Audit File"
        End If
    End Sub

    ''' <summary>
    ''' Back image for MAF5: moves the panel to left 1000 and top 0, the reverse of image_af_1's
    ''' move to 0,0. It runs whatever a5 holds, and clicking it twice leaves the panel at the same
    ''' spot.
    ''' </summary>
    Private Sub image_back_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_5.MouseDown
        ' 1000 is the one left offset that every back handler uses. Changing it in only one
        ' handler would leave panels returning to different places.
        MAF5.SetValue(Canvas.LeftProperty, CDbl(1000))
        MAF5.SetValue(Canvas.TopProperty, CDbl(0))
    End Sub

    ''' <summary>
    ''' Same move for MAF6. The back image numbers follow the panel numbers 5 to 14, not the icon
    ''' numbers 1 to 10, so image_back_6 pairs with image_af_2.
    ''' </summary>
    Private Sub image_back_6_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_6.MouseDown
        MAF6.SetValue(Canvas.LeftProperty, CDbl(1000))
        MAF6.SetValue(Canvas.TopProperty, CDbl(0))
    End Sub

    Private Sub image_back_7_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_7.MouseDown
        MAF7.SetValue(Canvas.LeftProperty, CDbl(1000))
        MAF7.SetValue(Canvas.TopProperty, CDbl(0))
    End Sub

    Private Sub image_back_8_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_8.MouseDown
        MAF8.SetValue(Canvas.LeftProperty, CDbl(1000))
        MAF8.SetValue(Canvas.TopProperty, CDbl(0))
    End Sub

    ''' <summary>
    ''' image_back_9 returns MAF9, which image_af_5 moved to the origin.
    ''' </summary>
    Private Sub image_back_9_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_9.MouseDown
        MAF9.SetValue(Canvas.LeftProperty, CDbl(1000))
        MAF9.SetValue(Canvas.TopProperty, CDbl(0))
    End Sub

    Private Sub image_back_10_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_10.MouseDown
        MAF10.SetValue(Canvas.LeftProperty, CDbl(1000))
        MAF10.SetValue(Canvas.TopProperty, CDbl(0))
    End Sub

    ''' <summary>
    ''' image_back_11 undoes image_af_7's move of MAF11.
    ''' </summary>
    Private Sub image_back_11_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_11.MouseDown
        MAF11.SetValue(Canvas.LeftProperty, CDbl(1000))
        MAF11.SetValue(Canvas.TopProperty, CDbl(0))
    End Sub

    Private Sub image_back_12_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_12.MouseDown
        MAF12.SetValue(Canvas.LeftProperty, CDbl(1000))
        MAF12.SetValue(Canvas.TopProperty, CDbl(0))
    End Sub

    Private Sub image_back_13_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_13.MouseDown
        MAF13.SetValue(Canvas.LeftProperty, CDbl(1000))
        MAF13.SetValue(Canvas.TopProperty, CDbl(0))
    End Sub

    ''' <summary>
    ''' Last back handler: image_back_14 returns MAF14, which image_af_10 opened.
    ''' </summary>
    Private Sub image_back_14_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_back_14.MouseDown
        MAF14.SetValue(Canvas.LeftProperty, CDbl(1000))
        MAF14.SetValue(Canvas.TopProperty, CDbl(0))
    End Sub

    ''' <summary>
    ''' Each label handler starts one fixed PDF from the maf folder beside the executable. None
    ''' checks a flag, and the mapping from label to file is written out by hand, not computed from
    ''' the label number.
    ''' </summary>
    Private Sub lbl_maf5_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf5_1.MouseDown
        ' On Error Resume Next swallows any failure from Process.Start, such as a missing file or
        ' no program set for .pdf. In that case the click does nothing visible.
        On Error Resume Next
        ' A document path, not an executable, is handed to Process.Start, so this relies on the
        ' shell opening it with the program associated with .pdf.
        Process.Start("" & appPath & "/maf/20.10.pdf")
    End Sub

    Private Sub lbl_maf5_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf5_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/20.30.pdf")
    End Sub

    Private Sub lbl_maf5_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf5_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/20.31.pdf")
    End Sub

    Private Sub lbl_maf5_4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf5_4.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/20.32.pdf")
    End Sub

    Private Sub lbl_maf5_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf5_5.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/20.33.pdf")
    End Sub

    Private Sub lbl_maf5_6_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf5_6.MouseDown
        On Error Resume Next
        ' Out of sequence: the sixth label of the lbl_maf5_ group opens 20.20, not a 20.3x file,
        ' so the order of the labels does not follow the file numbers.
        Process.Start("" & appPath & "/maf/20.20.pdf")
    End Sub

    Private Sub lbl_maf5_7_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf5_7.MouseDown
        On Error Resume Next
        ' lbl_maf5_7 and lbl_maf5_8 both start with 20.35: one opens 20.35.pdf and the other the
        ' longer 20.35.00.X00.pdf, which are two separate files.
        Process.Start("" & appPath & "/maf/20.35.pdf")
    End Sub

    Private Sub lbl_maf5_8_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf5_8.MouseDown
        On Error Resume Next
        ' The base name holds extra dots, 20.35.00.X00. Only the final .pdf counts as the
        ' extension, so this file opens like the others.
        Process.Start("" & appPath & "/maf/20.35.00.X00.pdf")
    End Sub

    Private Sub lbl_maf5_9_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf5_9.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/20.36.pdf")
    End Sub

    Private Sub lbl_maf6_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf6_1.MouseDown
        On Error Resume Next
        ' The lbl_maf6_ group switches to the 30 series of file names.
        Process.Start("" & appPath & "/maf/30.10.pdf")
    End Sub

    Private Sub lbl_maf6_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf6_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/30.30.pdf")
    End Sub

    Private Sub lbl_maf6_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf6_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/30.31.pdf")
    End Sub

    Private Sub lbl_maf6_4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf6_4.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/30.32.pdf")
    End Sub

    Private Sub lbl_maf6_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf6_5.MouseDown
        On Error Resume Next
        ' Worked example of the hand-written order: lbl_maf6_4 opens 30.32, then lbl_maf6_5 drops
        ' back to 30.11, and 30.14 comes before 30.12 and 30.13.
        Process.Start("" & appPath & "/maf/30.11.pdf")
    End Sub

    Private Sub lbl_maf6_6_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf6_6.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/30.14.pdf")
    End Sub

    Private Sub lbl_maf6_7_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf6_7.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/30.12.pdf")
    End Sub

    Private Sub lbl_maf6_8_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf6_8.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/30.13.pdf")
    End Sub

    Private Sub lbl_maf6_9_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf6_9.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/30.20.pdf")
    End Sub

    Private Sub lbl_maf7_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf7_1.MouseDown
        On Error Resume Next
        ' The lbl_maf7_ group uses the 31 series, six handlers ending with 31.35, and 31.11 comes
        ' fourth.
        Process.Start("" & appPath & "/maf/31.10.pdf")
    End Sub

    Private Sub lbl_maf7_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf7_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/31.12.pdf")
    End Sub

    Private Sub lbl_maf7_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf7_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/31.13.pdf")
    End Sub

    Private Sub lbl_maf7_4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf7_4.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/31.11.pdf")
    End Sub

    Private Sub lbl_maf7_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf7_5.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/31.20.pdf")
    End Sub

    Private Sub lbl_maf7_6_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf7_6.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/31.35.pdf")
    End Sub

    Private Sub lbl_maf8_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf8_1.MouseDown
        On Error Resume Next
        ' The lbl_maf8_ group covers 32.10 to 32.17 in order, then 32.20 and 32.30, ten labels in
        ' all.
        Process.Start("" & appPath & "/maf/32.10.pdf")
    End Sub

    Private Sub lbl_maf8_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf8_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/32.11.pdf")
    End Sub

    Private Sub lbl_maf8_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf8_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/32.12.pdf")
    End Sub

    Private Sub lbl_maf8_4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf8_4.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/32.13.pdf")
    End Sub

    Private Sub lbl_maf8_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf8_5.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/32.14.pdf")
    End Sub

    Private Sub lbl_maf8_6_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf8_6.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/32.15.pdf")
    End Sub

    Private Sub lbl_maf8_7_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf8_7.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/32.16.pdf")
    End Sub

    Private Sub lbl_maf8_8_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf8_8.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/32.17.pdf")
    End Sub

    Private Sub lbl_maf8_9_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf8_9.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/32.20.pdf")
    End Sub

    Private Sub lbl_maf8_10_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf8_10.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/32.30.pdf")
    End Sub

    Private Sub lbl_maf9_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf9_1.MouseDown
        On Error Resume Next
        ' The lbl_maf9_ group goes back down to the 24 series, below the 32 used by lbl_maf8_, so
        ' the series numbers do not rise with the group number.
        Process.Start("" & appPath & "/maf/24.10.pdf")
    End Sub

    Private Sub lbl_maf9_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf9_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/24.20.pdf")
    End Sub

    Private Sub lbl_maf9_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf9_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/24.21.pdf")
    End Sub

    Private Sub lbl_maf9_4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf9_4.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/24.22.pdf")
    End Sub

    Private Sub lbl_maf9_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf9_5.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/24.24.pdf")
    End Sub

    Private Sub lbl_maf10_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_1.MouseDown
        On Error Resume Next
        ' lbl_maf10_ is the largest group, sixteen handlers over three series: 25.x for labels 1
        ' to 7, 41.x for 8 to 10, and 43.x for 11 to 16.
        Process.Start("" & appPath & "/maf/25.10.pdf")
    End Sub

    Private Sub lbl_maf10_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/25.20.pdf")
    End Sub

    Private Sub lbl_maf10_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/25.25.pdf")
    End Sub

    Private Sub lbl_maf10_4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_4.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/25.30.pdf")
    End Sub

    Private Sub lbl_maf10_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_5.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/25.31.pdf")
    End Sub

    Private Sub lbl_maf10_6_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_6.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/25.32.pdf")
    End Sub

    Private Sub lbl_maf10_7_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_7.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/25.33.pdf")
    End Sub

    Private Sub lbl_maf10_8_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_8.MouseDown
        On Error Resume Next
        ' First switch inside one group: from label 8 the files come from the 41 series.
        Process.Start("" & appPath & "/maf/41.10.pdf")
    End Sub

    Private Sub lbl_maf10_9_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_9.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/41.20.pdf")
    End Sub

    Private Sub lbl_maf10_10_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_10.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/41.28.pdf")
    End Sub

    Private Sub lbl_maf10_11_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_11.MouseDown
        On Error Resume Next
        ' From label 11 the group moves on to the 43 series.
        Process.Start("" & appPath & "/maf/43.10.pdf")
    End Sub

    Private Sub lbl_maf10_12_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_12.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/43.20.pdf")
    End Sub

    Private Sub lbl_maf10_13_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_13.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/43.27.pdf")
    End Sub

    Private Sub lbl_maf10_14_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_14.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/43.28.pdf")
    End Sub

    Private Sub lbl_maf10_15_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_15.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/43.29.pdf")
    End Sub

    Private Sub lbl_maf10_16_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf10_16.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/43.30.pdf")
    End Sub

    Private Sub lbl_maf11_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_1.MouseDown
        On Error Resume Next
        ' lbl_maf11_ mixes the 51 and 52 series. Within each series the order is 10, 30, 20, not
        ' ascending.
        Process.Start("" & appPath & "/maf/51.10.pdf")
    End Sub

    Private Sub lbl_maf11_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/51.30.pdf")
    End Sub

    Private Sub lbl_maf11_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/51.20.pdf")
    End Sub

    Private Sub lbl_maf11_4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_4.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/52.10.pdf")
    End Sub

    Private Sub lbl_maf11_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_5.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/52.30.pdf")
    End Sub

    Private Sub lbl_maf11_6_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf11_6.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/52.20.pdf")
    End Sub

    Private Sub lbl_maf12_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_1.MouseDown
        On Error Resume Next
        ' lbl_maf12_ reads the 60 series, six files from 60.10 to 60.30.
        Process.Start("" & appPath & "/maf/60.10.pdf")
    End Sub

    Private Sub lbl_maf12_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/60.20.pdf")
    End Sub

    Private Sub lbl_maf12_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/60.21.pdf")
    End Sub

    Private Sub lbl_maf12_4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_4.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/60.22.pdf")
    End Sub

    Private Sub lbl_maf12_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_5.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/60.23.pdf")
    End Sub

    Private Sub lbl_maf12_6_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf12_6.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/60.30.pdf")
    End Sub

    Private Sub lbl_maf13_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_1.MouseDown
        On Error Resume Next
        ' lbl_maf13_ is the smallest group, three files: 62.10, 62.20 and 62.30.
        Process.Start("" & appPath & "/maf/62.10.pdf")
    End Sub

    Private Sub lbl_maf13_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/62.20.pdf")
    End Sub

    Private Sub lbl_maf13_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf13_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/62.30.pdf")
    End Sub

    Private Sub lbl_maf14_1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_1.MouseDown
        On Error Resume Next
        ' lbl_maf14_ spans the 65, 66 and 67 series, with three files each, numbered 10, 20 and
        ' 30.
        Process.Start("" & appPath & "/maf/65.10.pdf")
    End Sub

    Private Sub lbl_maf14_2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_2.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/65.20.pdf")
    End Sub

    Private Sub lbl_maf14_3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_3.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/65.30.pdf")
    End Sub

    Private Sub lbl_maf14_4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_4.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/66.10.pdf")
    End Sub

    Private Sub lbl_maf14_5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_5.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/66.20.pdf")
    End Sub

    Private Sub lbl_maf14_6_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_6.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/66.30.pdf")
    End Sub

    Private Sub lbl_maf14_7_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_7.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/67.10.pdf")
    End Sub

    Private Sub lbl_maf14_8_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_8.MouseDown
        On Error Resume Next
        Process.Start("" & appPath & "/maf/67.20.pdf")
    End Sub

    Private Sub lbl_maf14_9_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl_maf14_9.MouseDown
        On Error Resume Next
        ' Last handler, 67.30. Adding a document means adding another handler of this form, since
        ' no handler is shared or takes its file from the label name.
        Process.Start("" & appPath & "/maf/67.30.pdf")
    End Sub

End Class
