''' <summary>
''' Editorfenster einer ADbasic-Datei. Die Statuszeile zeigt den Prozesskopf aus DateiInfo.
''' </summary>
Public Class FEditorFenster
    Inherits Form

    Public DateiInfo As ClassDateiInfo

    Public Sub New()
        Dim Statusleiste As New StatusStrip
        Dim Statuszeile As New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Statusleiste.Items.Add(Statuszeile)
        Controls.Add(Statusleiste)
        Text = "Untitled.bas"
        DateiInfo = New ClassDateiInfo(Statuszeile)
        DateiInfo.StatusBar_Aktualisieren()
    End Sub
End Class
