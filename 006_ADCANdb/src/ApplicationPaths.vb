''' <summary>
''' Returns the application's startup folder with a trailing backslash appended.
''' </summary>
Module ApplicationPaths
    Public Function GetStartupPath() As String
        Return Application.StartupPath & "\"
    End Function
End Module
