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

    ''' <summary>
    ''' F1 fragt die Hilfe des Dialogs an; Mono meldet die Taste selbst nicht als HelpRequested.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData <> Keys.F1 Then Return MyBase.ProcessCmdKey(msg, keyData)
        OnHelpRequested(New HelpEventArgs(MousePosition))
        Return True
    End Function
End Class
