''' <summary>
''' Werkzeugleiste einer Prozesszeile (UCProcess).
''' </summary>
Public Class ToolStripEx
    Inherits ToolStrip

    Public Sub New()
        MyBase.New()
    End Sub
End Class
