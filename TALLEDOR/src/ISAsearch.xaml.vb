' Searches a local SQLite table of standards for the text typed in tb_search and shows the
' matching entries in an embedded browser. Pressing Return in the search box or clicking
' lbl_search copies the term to the clipboard and calls perform_search. That call fills two
' parallel lists, with names in lb_standards and HTML bodies in lb_results, kept at matching
' indices. Picking a name loads the body at that index into wb_search, then sends keystrokes so
' the browser's find box searches for the same term. chosen_standard filters the names and starts
' as a wildcard.
Imports System
Imports System.Net.Mail
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Data.SQLite
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class ISASearch
    ''' <summary>
    ''' The query wraps this value in further % signs, so the default "%" lets any non-null name
    ''' match.
    ''' </summary>
    Private chosen_standard As String = "%"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lb_results.Visibility = Visibility.Hidden
        img_searchbar.Width = ISAcanvas.Width
        wb_search.Navigate(New Uri(My.Application.Info.DirectoryPath & "/ifrsdisclaimer.html"))
        tb_search.Focus()
    End Sub

    ''' <summary>
    ''' Injects keystrokes into the system input queue, where they are processed in the order they
    ''' are sent; show_the_standard uses this to drive the browser.
    ''' </summary>
    Public Declare Function keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer) As Integer
    Private Const KEYEVENTF_KEYDOWN As Integer = &H0
    Private Const KEYEVENTF_KEYUP As Integer = &H2

    Private Sub perform_search()
        On Error GoTo search_failed
        ' Both lists are cleared together so each name keeps the same index as its body.
        lb_results.Items.Clear()
        lb_standards.Items.Clear()

        Dim sDBLoc As String = My.Application.Info.DirectoryPath & "\ifrs.s3db"
        If System.IO.File.Exists(sDBLoc) Then
        Else
            MsgBox("Your Database file seems to be missing." & vbCrLf & "Please run the Updater to rectify this.")
            Exit Sub
        End If

        'BEGIN
        Dim SQLconn As SQLiteConnection
        Dim SQLcmd As SQLiteCommand
        Dim SQLreader As SQLiteDataReader

        SQLconn = New SQLiteConnection
        SQLconn.ConnectionString = "Data Source=" & My.Application.Info.DirectoryPath & "\ifrs.s3db;"
        SQLconn.Open()

        SQLcmd = SQLconn.CreateCommand
        SQLcmd.CommandText = "select sid,sname,sdata from standards where sdata like @search and sname like @standard order by sname asc"
        ' For example, the term lease becomes %lease% and matches any sdata containing it. Passing
        ' it as a parameter keeps quotes in the term from altering the SQL.
        SQLcmd.Parameters.AddWithValue("@search", "%" & tb_search.Text & "%")
        SQLcmd.Parameters.AddWithValue("@standard", "%" & chosen_standard & "%")

        SQLreader = SQLcmd.ExecuteReader()
        While SQLreader.Read
            ' Concatenating with "" turns the column value into a String.
            Dim current_name As String = "" & SQLreader(1) & ""
            Dim standard_data As String = "" & SQLreader(2) & ""
            ' Stored HTML marks image paths with this placeholder, which is replaced by the
            ' application's image folder so the images load from disk.
            Dim fixed_standard_data = standard_data.Replace("::IMAGEREF::", My.Application.Info.DirectoryPath & "/app/img/")

            lb_standards.Items.Add(current_name)
            lb_results.Items.Add(fixed_standard_data)
        End While
        If lb_results.Items.Count > 0 Then
            ' This only highlights the first name; its body is shown after a click or key on the
            ' list.
            lb_standards.SelectedIndex = 0
        End If
        SQLreader.Close()
        SQLcmd.Dispose()
        SQLconn.Close()
        Exit Sub

search_failed:
        ' A database that cannot be opened or read (locked, damaged or without the standards table)
        ' ends the search here, with the reader and connection closed.
        If SQLreader IsNot Nothing Then SQLreader.Close()
        SQLconn.Close()
        MsgBox("Your Database file could not be read." & vbCrLf & "Please run the Updater to rectify this.")
    End Sub

    Private Sub show_the_standard()
        ' Matches lb_results to the chosen name's index, then renders that entry's HTML string.
        lb_results.SelectedIndex = lb_standards.SelectedIndex
        wb_search.NavigateToString(lb_results.SelectedItem)
        lb_results.SelectedIndex = lb_standards.SelectedIndex
        wb_search.NavigateToString(lb_results.SelectedItem)

        'copy search term to keyboard clipboard from ISAsearch module
        System.Windows.Forms.Clipboard.SetDataObject(tb_search.Text)

        'now we can find the text in the main engine, with the auto highlight function
        keybd_event(&H9, &H0, KEYEVENTF_KEYDOWN, 0)
        keybd_event(&H9, &H0, KEYEVENTF_KEYUP, 0)

        'ctrl F for find       
        keybd_event(&HA2, &H0, KEYEVENTF_KEYDOWN, 0)
        keybd_event(&H46, &H0, KEYEVENTF_KEYDOWN, 0)
        keybd_event(&H46, &H0, KEYEVENTF_KEYUP, 0)
        keybd_event(&HA2, &H0, KEYEVENTF_KEYUP, 0)

        'ctrl V to paste in the search term from isasearch copy operation
        keybd_event(&HA2, &H0, KEYEVENTF_KEYDOWN, 0)
        keybd_event(&H56, &H0, KEYEVENTF_KEYDOWN, 0)
        keybd_event(&H56, &H0, KEYEVENTF_KEYUP, 0)
        keybd_event(&HA2, &H0, KEYEVENTF_KEYUP, 0)

    End Sub

    Private Sub ISASearch_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
        ' Keeps the window at least 1140 by 550 by enlarging it whenever the canvas becomes
        ' smaller.
        If ISAcanvas.ActualWidth < 1140 Then
            Me.Width = 1140
        End If
        If ISAcanvas.ActualHeight < 550 Then
            Me.Height = 550
        End If

        ''Do the Stretch
        wb_search.Height = ISAcanvas.ActualHeight - 150
        wb_search.Width = ISAcanvas.ActualWidth

    End Sub

    Private Sub lbl_search_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles lbl_search.MouseDown

        System.Windows.Forms.Clipboard.SetDataObject(tb_search.Text)
        perform_search()

    End Sub

    Private Sub lb_standards_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles lb_standards.MouseUp
        ' A click that selects nothing leaves SelectedItem as Nothing, which VB's comparison
        ' treats as equal to "", so nothing is shown.
        If lb_standards.SelectedItem = "" Then
        Else
            show_the_standard()
        End If
    End Sub

    Private Sub lb_standards_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles lb_standards.KeyUp
        ' As for a click, a key with nothing selected shows nothing.
        If lb_standards.SelectedItem = "" Then
        Else
            show_the_standard()
        End If

    End Sub

    Private Sub tb_search_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tb_search.KeyUp
        Dim keypress As String
        ' Key.Enter and Key.Return share one value, whose name is "Return", so either key starts a
        ' search.
        keypress = e.Key.ToString
        If keypress = "Return" Then
            'copy search term to keyboard clipboard from ISAsearch module
            System.Windows.Forms.Clipboard.SetDataObject(tb_search.Text)
            perform_search()
        End If
    End Sub

    Private Sub wb_search_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles wb_search.GotFocus
    End Sub
End Class
