''' <summary>
''' Eingabefeld einer Werkzeugleiste, dessen Eingabe ESC verwirft: der Text vom Betreten kommt
''' zurück, und ESC_Gedrueckt bleibt bis zum nächsten Tastendruck gesetzt.
''' </summary>
Public Class ToolSTripTextBoxEx
    Inherits ToolStripTextBox

    Public ESC_Gedrueckt As Boolean
    Private TextBeimBetreten As String = ""

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        TextBeimBetreten = Text
        ESC_Gedrueckt = False
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        ESC_Gedrueckt = e.KeyCode = Keys.Escape
        If ESC_Gedrueckt Then Text = TextBeimBetreten
        MyBase.OnKeyDown(e)
    End Sub
End Class
