' Holds the code-behind class for its XAML view, which adds no members of its own.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Data.SQLite

Public Class AuditFileEngagement

End Class
