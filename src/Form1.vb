Public Class Form1
    Inherits Form

    ' Shared, so that fonctions can read the program's folder without creating the window.
    Public Shared ReadOnly Property ApplicationStartuppath As String
        Get
            Return Application.StartupPath
        End Get
    End Property

End Class
