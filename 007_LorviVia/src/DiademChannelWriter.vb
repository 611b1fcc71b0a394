''' <summary>
''' Exposes the base writer for channel layout, where each channel's values lie in one contiguous
''' run of the value file. The NeuerKanal overloads make the base Friend methods public, and the
''' single-value overloads wrap the value in a one-element array. schreibeDIAdemDateien always
''' creates a new file set in CHANNEL mode. The expected order is: Datensatzinfo_Hinzufuegen, the
''' channels, the write, then LoescheKanaele before the next data set.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(DiademChannelWriter), "BMDiadem.bmp")> _
Public Class DiademChannelWriter : Inherits DIAdemWriter

#Region " Konstruktoren/Destruktoren "
    ''' <summary>
    ''' Registering with the container lets the container dispose this component together with its
    ''' others.
    ''' </summary>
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
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal AnzahlWerte As Integer, ByRef Werte As Double(), Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        ' Each channel keeps its own count, so channels of different lengths can share one file.
        MyBase.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, AnzahlWerte, Werte, Verstaerkung, Offset)
    End Sub
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal AnzahlWerte As Integer, ByRef Werte As Single(), Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        MyBase.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, AnzahlWerte, Werte, Verstaerkung, Offset)
    End Sub
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal AnzahlWerte As Integer, ByRef Werte As Integer(), Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        MyBase.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, AnzahlWerte, Werte, Verstaerkung, Offset)
    End Sub

    ''' <summary>
    ''' Always creates new files with a divisor of 1. AnzahlWerteAlle is passed as 0 because channel
    ''' layout uses each channel's own AnzahlWerte.
    ''' </summary>
    Public Overloads Function schreibeDIAdemDateien(ByVal Dateiname_ohne_Extension As String, ByVal Typ As DIAdemDatentyp) As Boolean
        Return Me.schreibeDIAdemDateien(Dateiname_ohne_Extension, Typ, 0, DIAdemSchreibModus.CHANNEL, DIAdemDateiModus.CREATE, 1)
    End Function

    'Überlagert um vorhandene Daten im Diadem-Channel-Format abzulegen !
    ''' <summary>
    ''' Kanäle lassen sich nacheinander anlegen.
    ''' </summary>
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal AnzahlWerte As Integer, ByVal Wert As Double, Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        ' The array has length 1, so the write-time check passes only with StartIndex 0 and
        ' AnzahlWerte at most 1.
        Dim Werte(0) As Double
        Werte(0) = Wert
        MyBase.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, AnzahlWerte, Werte, Verstaerkung, Offset)
    End Sub
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal AnzahlWerte As Integer, ByVal Wert As Single, Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        Dim Werte(0) As Single
        Werte(0) = Wert
        MyBase.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, AnzahlWerte, Werte, Verstaerkung, Offset)
    End Sub
    Public Overloads Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal AnzahlWerte As Integer, ByVal Wert As Integer, Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        Dim Werte(0) As Integer
        Werte(0) = Wert
        MyBase.NeuerKanal(Titel, Einheit, Kommentar, StartIndex, AnzahlWerte, Werte, Verstaerkung, Offset)
    End Sub

#End Region

End Class
