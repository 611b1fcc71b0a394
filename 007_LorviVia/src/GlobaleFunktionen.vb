Imports System.Globalization

''' <summary>
''' Functions that the LorviVia controls share: error output and number conversion.
''' </summary>
Public Module GlobaleFunktionen

    ''' <summary>
    ''' Zeigt einen Fehler in einer Meldungsbox an.
    ''' </summary>
    Public Sub Fehler_ausgeben(ByVal ex As Exception)
        MsgBox(ex.Message, MsgBoxStyle.Critical, ex.GetType.Name)
    End Sub

    ''' <summary>
    ''' Liefert den ganzzahligen Anteil des Werts als Hex-Text (ohne Präfix).
    ''' </summary>
    Public Function Dec2Hex(ByVal Wert As Double) As String
        Return Hex(CLng(Fix(Wert)))
    End Function

    ''' <summary>
    ''' Liest eine Zahl aus einem Text, nachdem Präfix und Suffix entfernt wurden. Hex-Text ergibt
    ''' den ganzzahligen Wert, sonst wird nach der aktuellen Kultur gelesen.
    ''' </summary>
    ''' <returns>True, wenn eine Zahl gelesen wurde. Ein Text, der keine Zahl ist, löst eine
    ''' FormatException aus.</returns>
    Public Function DoubleParser(ByVal Text As String, ByRef Wert As Double, ByVal Praefix As String, ByVal Suffix As String, ByVal Hex As Boolean) As Boolean
        Dim strZahl As String = Text.Trim
        If Praefix <> "" AndAlso strZahl.StartsWith(Praefix) Then strZahl = strZahl.Substring(Praefix.Length)
        If Suffix <> "" AndAlso strZahl.EndsWith(Suffix) Then strZahl = strZahl.Substring(0, strZahl.Length - Suffix.Length)
        If Hex Then
            Wert = CDbl(Convert.ToInt64(strZahl.Trim, 16))
        Else
            Wert = Double.Parse(strZahl, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Liest eine Single-Zahl nach der aktuellen Kultur, wie DoubleParser.
    ''' </summary>
    Public Function SingleParser(ByVal Text As String, ByRef Wert As Single) As Boolean
        Dim dblWert As Double
        SingleParser = DoubleParser(Text, dblWert, "", "", False)
        Wert = CSng(dblWert)
    End Function

End Module
