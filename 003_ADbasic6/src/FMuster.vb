''' <summary>
''' Grundform der Dialoge von ADbasic6: feste Größe, ohne Minimieren und Maximieren, mittig über
''' dem Hauptfenster.
''' </summary>
Public Class FMuster
    Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
    End Sub
End Class
