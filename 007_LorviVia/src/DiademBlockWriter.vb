<System.Drawing.ToolboxBitmap(GetType(DiademBlockWriter), "BMDiadem.bmp")> _
Public Class DiademBlockWriter : Inherits DIAdemWriter

#Region " Konstruktoren/Destruktoren "
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        Me.New()
        'Hinzufügen des Komponentenmodells
        Container.Add(Me)
    End Sub
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    'Die Komponente überschreibt den Löschvorgang zum Bereinigen der Komponentenliste.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Each class disposes its own components container, and the base class then disposes its
        ' own.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Komponenten-Designer benötigt. 
    'Hier mit dem Komponenten-Designer bearbeiten. Der Quellcode muß mit dem Editor des Komponenten-Designers geändert werden. 
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

#Region " Methoden/Funktionen "
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Kanäle lassen sich nacheinander anlegen.
    ''' </summary>
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByRef Werte As Double(), Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        ' AnzahlWerte is passed as 0 because block mode uses AnzahlWerteAlle from the write call
        ' for every channel. Me resolves to the inherited Friend overload, the only one with this
        ' signature.
        Me.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, 0, Werte, Verstaerkung, Offset)
    End Sub
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByRef Werte As Single(), Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        Me.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, 0, Werte, Verstaerkung, Offset)
    End Sub
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByRef Werte As Integer(), Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        Me.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, 0, Werte, Verstaerkung, Offset)
    End Sub

    'Überlagert um vorhandene Daten im Diadem-Channel-Format abzulegen !
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal Wert As Double, Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        ' The single value becomes a one-element array, so the channel passes the check only with
        ' StartIndex 0 and AnzahlWerteAlle 1.
        Dim Werte(0) As Double
        Werte(0) = Wert
        Me.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, 0, Werte, Verstaerkung, Offset)
    End Sub
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal Wert As Single, Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        Dim Werte(0) As Single
        Werte(0) = Wert
        Me.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, 0, Werte, Verstaerkung, Offset)
    End Sub
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal Wert As Integer, Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        Dim Werte(0) As Integer
        Werte(0) = Wert
        Me.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, 0, Werte, Verstaerkung, Offset)
    End Sub


    ''' <summary>
    ''' Die Daten werden immer erst in den Speicher eingelesen und erst bei der endgültigen Speicherung kommt es zum Schreiben auf Festplatte.
    ''' </summary>
    Public Overloads Function schreibeDIAdemDateien(ByVal Dateiname_ohne_Extension As String, ByVal Append As DIAdemDateiModus, ByVal Typ As DIAdemDatentyp, ByVal AnzahlWerteAlle As Integer, Optional ByVal MessfrequenzTeiler As Integer = 1) As Boolean
        ' Always block layout, and Append chooses CREATE or APPEND. MessfrequenzTeiler writes
        ' every n-th row, using a counter that persists between calls on this object.
        Return Me.schreibeDIAdemDateien(Dateiname_ohne_Extension, Typ, AnzahlWerteAlle, DIAdemSchreibModus.BLOCK, Append, MessfrequenzTeiler)
    End Function

#End Region

End Class
