''' <summary>
''' Zeichnet die Werkzeugleiste einer Prozesszeile wie das System, aber ohne Rand, damit die
''' Zeilen des Prozessfensters nahtlos untereinander stehen.
''' </summary>
Public Class ClassRendererProcessStrip
    Inherits ToolStripSystemRenderer

    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
    End Sub
End Class
