''' <summary>
''' Exception type whose overridden Message always returns one fixed text saying the IniFileReader
''' instance is not initialized.
''' </summary>
Public Class IniFileReaderNotInitializedException
    Inherits System.ApplicationException

    Public Overrides ReadOnly Property Message() As String
        Get
            Return "The IniFileReader instance has not been properly initialized."
        End Get
    End Property

End Class
