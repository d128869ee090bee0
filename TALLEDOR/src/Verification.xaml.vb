''' <summary>
''' Declares the Verification window with no code-behind members of its own.
''' </summary>
Public Class Verification

End Class
