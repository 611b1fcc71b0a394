''' <summary>
''' Prozesskopf einer ADbasic-Datei, wie ihn der Dialog Process Options bearbeitet. Die
''' Statuszeile des Editorfensters zeigt ihn.
''' </summary>
Public Class ClassDateiInfo
    Public Enum eDateityp
        BAS
        INC
    End Enum
    Public Enum eEventsource
        Timer
        External
        None
    End Enum
    Public Enum eTiCoOperation
        less
        less_or_equal
        equal
        greater
        greater_or_equal
        not_equal
    End Enum

    Public DateiTyp As eDateityp = eDateityp.BAS
    Public Processnumber As Integer = 1
    Public Eventsource As eEventsource = eEventsource.Timer
    Public TiCoSource As Integer
    Public TiCoSourceHex As Boolean
    Public TiCoMask As Integer
    Public TiCoMaskHex As Boolean
    Public TiCoValue As Integer
    Public TiCoValueHex As Boolean
    Public TiCoOperation As eTiCoOperation = eTiCoOperation.equal
    Public PrioritaetHi As Boolean = True
    Public Optimize As Boolean = True
    Public Opt_Level As Integer = 1
    Public Delay As Integer = 3000
    Public Version As Integer = 1

    Private ReadOnly Statuszeile As ToolStripStatusLabel

    Public Sub New(ByVal Statuszeile As ToolStripStatusLabel)
        Me.Statuszeile = Statuszeile
    End Sub

    ''' <summary>
    ''' Schreibt den Prozesskopf in die Statuszeile des Editorfensters.
    ''' </summary>
    Public Sub StatusBar_Aktualisieren()
        Dim Text As String = "Process_Number = " & Processnumber & "   Eventsource = " & Eventsource.ToString
        If Eventsource = eEventsource.External Then
            Text &= " (" & HexDezNachText(TiCoSource, TiCoSourceHex) & " And " & HexDezNachText(TiCoMask, TiCoMaskHex) &
                    " " & TiCoOperation.ToString & " " & HexDezNachText(TiCoValue, TiCoValueHex) & ")"
        End If
        ' "&&" shows the "&" of hex values; a single one would mark a mnemonic.
        Statuszeile.Text = (Text & "   Priority = " & If(PrioritaetHi, "High", "Low") & "   Initial_Processdelay = " & Delay &
            "   Optimize = " & If(Optimize, "Yes   Optimize_Level = " & Opt_Level, "No") & "   Version = " & Version).Replace("&", "&&")
    End Sub
End Class
