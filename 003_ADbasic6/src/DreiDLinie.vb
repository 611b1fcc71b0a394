''' <summary>
''' Waagerechte, eingeprägte Trennlinie in der Mitte des Steuerelements.
''' </summary>
Public Class DreiDLinie
    Inherits Control

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, 0, Height \ 2 - 1, Width, 2, Border3DStyle.Etched, Border3DSide.Top)
    End Sub
End Class
