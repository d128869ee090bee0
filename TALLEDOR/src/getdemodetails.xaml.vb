' Collects a name, email and company for the demo and refuses submission while any box is empty.
' It then stores the three values under a current-user registry key, opens MainWindow and closes
' itself.
Imports System.Windows.Input

Public Class getdemodetails

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        textBox_name.Focus()
    End Sub

    Private Sub image_submit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_submit.MouseDown
        ' Only an exactly empty box is rejected, so text made only of spaces still passes.
        If textBox_name.Text = "" Or textBox_email.Text = "" Or textBox_company.Text = "" Then
            MsgBox("Please provide your Name, Email and Company to use the demo.", vbOKOnly, "Syrezo Audit Demo")
        Else
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\beandemo", "demoName", textBox_name.Text & "")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\beandemo", "demoEmail", textBox_email.Text & "")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\beandemo", "demoCompany", textBox_company.Text & "")

            Dim mw As New MainWindow
            mw.Show()
            Me.Close()
        End If
    End Sub


End Class
