''' <summary>
''' Fortschrittsanzeige, die Quellcode_erstellen über dem Hauptfenster zeigt.
''' </summary>
Public Class formProgressBar
    Inherits Form

    Friend PgbCreation As New ProgressBar

    Public Sub New()
        Text = "Creating files..."
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ' Manual: the window opens at whatever Location is set before it is shown.
        StartPosition = FormStartPosition.Manual
        ShowInTaskbar = False
        ClientSize = New Size(300, 40)
        ' 10 + 280 + 10 = 300, the client width.
        PgbCreation.SetBounds(10, 10, 280, 20)
        Controls.Add(PgbCreation)
    End Sub

End Class
