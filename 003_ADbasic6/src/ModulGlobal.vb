Imports System.Globalization

''' <summary>
''' Meldungen, Rückfragen und Zahlenumwandlungen, die alle Fenster von ADbasic6 benutzen.
''' </summary>
Public Module ModulGlobal

    Public Enum eFehlermeldung
        KeineDeviceNo
        DeviceNoUngueltig
        Wert_groesser_0_eingeben
        Integer_eingeben
        Ungueltiger_Integerwert
    End Enum

    Public Enum eFrage
        HilfeDemo_FalscherProzessor
        HilfeDemo_FalscheHardware
    End Enum

    ''' <summary>
    ''' Themennummern der Hilfedatei, soweit sie benannt aufgerufen werden.
    ''' </summary>
    Public Enum eHtmlhelpCodes
        ProcessOptions = 131212
    End Enum

    Private Const Titel As String = "ADbasic"

    ''' <summary>
    ''' Zeigt die Fehlermeldung Art; Zusatz wird in den Text eingesetzt.
    ''' </summary>
    Public Sub Fehlermeldung(ByVal Art As eFehlermeldung, ByVal Zusatz As String)
        Dim Text As String = ""
        Select Case Art
            Case eFehlermeldung.KeineDeviceNo
                Text = "No AlreVia device is configured. The device will not be accessed."
            Case eFehlermeldung.DeviceNoUngueltig
                Text = "Device No. " & Zusatz & " (hex) is not configured. The device number has been changed."
            Case eFehlermeldung.Wert_groesser_0_eingeben
                Text = "Please enter a value greater than 0."
            Case eFehlermeldung.Integer_eingeben
                Text = "Please enter an integer."
            Case eFehlermeldung.Ungueltiger_Integerwert
                Text = "Invalid integer value."
        End Select
        MessageBox.Show(Text, Titel, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' Zeigt die Meldung einer Ausnahme über dem Fenster F.
    ''' </summary>
    Public Sub Fehlermeldung(ByVal ex As Exception, ByVal F As Form)
        MessageBox.Show(F, ex.Message, F.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Fragt nach, ob trotz der Abweichung Art weitergemacht werden soll: OK heißt ja.
    ''' </summary>
    Public Function FrageDialog(ByVal Art As eFrage, ByVal Zusatz As String) As DialogResult
        Dim Text As String = ""
        Select Case Art
            Case eFrage.HilfeDemo_FalscherProzessor
                Text = "This example is written for another processor than the one selected in Compiler Options."
            Case eFrage.HilfeDemo_FalscheHardware
                Text = "This example is written for another AlreVia system than the one selected in Compiler Options."
        End Select
        Return MessageBox.Show(Text & " " & Zusatz & vbNewLine & "Use it anyway?", Titel, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
    End Function

    ''' <summary>
    ''' Liest eine Zahl dezimal oder hexadezimal (mit &amp;H davor); Hex sagt, wie sie geschrieben war.
    ''' Wirft eine FormatException mit lesbarem Text, wenn es keine Zahl ist.
    ''' </summary>
    Public Function ParseHexDezZahl(ByVal Text As String, ByRef Hex As Boolean) As Integer
        Dim t As String = Text.Trim
        Dim Wert As Integer
        Hex = t.StartsWith("&H", StringComparison.OrdinalIgnoreCase)
        If Hex Then
            If Integer.TryParse(t.Substring(2), NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, Wert) Then Return Wert
        ElseIf Integer.TryParse(t, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, Wert) Then
            Return Wert
        End If
        Throw New FormatException("""" & Text & """ is neither a decimal nor a hexadecimal (&H...) number.")
    End Function

    ''' <summary>
    ''' Schreibt Wert so, dass ParseHexDezZahl ihn wieder liest: hexadezimal mit &amp;H oder dezimal.
    ''' </summary>
    Public Function HexDezNachText(ByVal Wert As Integer, ByVal Hex As Boolean) As String
        If Hex Then Return "&H" & Wert.ToString("X")
        Return Wert.ToString(CultureInfo.InvariantCulture)
    End Function

    Private DPIFaktor As Single = 0

    ''' <summary>
    ''' Rechnet eine für 96 dpi entworfene Größe auf die Auflösung des Bildschirms um.
    ''' </summary>
    Public Function Mit_DPIFaktor_umrechnen(ByVal Wert As Integer) As Integer
        If DPIFaktor = 0 Then
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                DPIFaktor = g.DpiX / 96.0F
            End Using
        End If
        Return CInt(Wert * DPIFaktor)
    End Function

End Module
