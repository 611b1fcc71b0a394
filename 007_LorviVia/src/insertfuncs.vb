Imports System.Globalization

''' <summary>
''' Kleine Hilfsfunktionen, die ADCANdb über Imports LorviVia.insertfuncs nutzt.
''' </summary>
Public Module insertfuncs

    ''' <summary>
    ''' Zählt x um 1 hoch.
    ''' </summary>
    Public Sub inc(ByRef x As Integer)
        x += 1
    End Sub

    ''' <summary>
    ''' Liest eine Zahl mit Punkt als Dezimaltrenner, unabhängig von der Kultur ("0.25", "-40", "1E-005").
    ''' </summary>
    Public Function dblParser(ByVal s As String) As Double
        Return Double.Parse(s, NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

End Module
