''' <summary>
''' Collects measurement channels in memory and writes them as a DIAdem data set. The data set has
''' two files: a binary value file (.I32, .R32 or .R64) and a text header (.DAT) that describes the
''' data set and each channel. Callers set the data-set info with Datensatzinfo_Hinzufuegen,
''' register channels through the Friend NeuerKanal overloads (reached via subclasses), and then
''' call schreibeDIAdemDateien. That method validates the input, writes the values in block
''' (interleaved) or channel (consecutive) layout, and then rewrites the header. Channel arrays are
''' held by reference in Kanalliste and read only at write time. LoescheKanaele resets the list
''' together with the shared data-set fields.
''' </summary>
Public MustInherit Class DIAdemWriter : Inherits System.ComponentModel.Component

#Region " Konstruktoren/Destruktoren "
    ''' <summary>
    ''' Chains to the parameterless constructor so designer initialization runs first, then
    ''' registers with the container so the container disposes this component together with its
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
        ' Managed designer components are released only on explicit disposal, not on the finalizer
        ' path.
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

#Region " Klassenvariablen/Eigenschaften "
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The Category attribute groups the property in the designer's property grid; the value is a
    ''' fixed string.
    ''' </summary>
    <System.ComponentModel.Category("VALDAVIO")> _
    Public ReadOnly Property Version() As String
        Get
            Return "1.1"
        End Get
    End Property
    ''' <summary>
    ''' True by default. It is consulted only by the checks that test it: missing channel data, too
    ''' few values, an empty file name and an incomplete header in APPEND mode. The 100-element
    ''' limit and the wrapping of errors in both Try blocks throw regardless.
    ''' </summary>
    Private bExceptionAusloesen As Boolean = True
    <System.ComponentModel.Category("VALDAVIO"), System.ComponentModel.Description("Schaltet die Exceptionbehandlung An/Aus"), _
    System.ComponentModel.DefaultValue(True)> _
    Public Property AusnahmeAusloesen() As Boolean
        Get
            Return bExceptionAusloesen
        End Get
        Set(ByVal Wert As Boolean)
            bExceptionAusloesen = Wert
        End Set
    End Property
#End Region

#Region " Methoden/Funktionen "
    ''' <summary>
    ''' Must be called before every write, and again after LoescheKanaele, because the header loop
    ''' reads the Length of both comment lists. The arrays are stored as references, so changes the
    ''' caller makes before writing still appear in the header.
    ''' </summary>
    Public Sub Datensatzinfo_Hinzufuegen( _
        Optional ByRef KommentarBezeichnung_106 As String() = Nothing, _
        Optional ByRef DatensatzKommentar_102 As String() = Nothing, _
        Optional ByVal DatensatzBezeichnung_101 As String = "---", _
        Optional ByVal Sachbearbeiter_103 As String = "---" _
        )
        '-->Info! Bei den beiden Parametern (ByRef KommentarBezeichnung_106, ByRef DatensatzKommentar_102) "byref" unbedingt beilassen, ansonsten geht es nicht !
        If (KommentarBezeichnung_106 IsNot Nothing AndAlso KommentarBezeichnung_106.Length > 100) Or (DatensatzKommentar_102 IsNot Nothing AndAlso DatensatzKommentar_102.Length > 100) Then
            ' Thrown whatever AusnahmeAusloesen says, e.g. a 101-element comment array is always
            ' rejected.
            Throw New DIAdemException("In DIAdem-Dateien können die Datensatzkommentare 106 und 102maximal 100 Elemente enthalten!")
        End If

        ' A missing list becomes one empty entry, so the header still gets one "106," and "102,"
        ' pair.
        If (KommentarBezeichnung_106 Is Nothing) Then
            ReDim Me.Kommentar106Liste(0)
            Me.Kommentar106Liste(0) = ""
        Else
            Me.Kommentar106Liste = KommentarBezeichnung_106
        End If
        If (DatensatzKommentar_102 Is Nothing) Then
            ReDim Me.Kommentar102Liste(0)
            Me.Kommentar102Liste(0) = ""
        Else
            Me.Kommentar102Liste = DatensatzKommentar_102
        End If

        Me.BezeichnungDatensatz101 = DatensatzBezeichnung_101
        Me.Bearbeiter103 = Sachbearbeiter_103
    End Sub

    ''' <summary>
    ''' The channel number in the message is Count + 1 because the channel is not yet in the list;
    ''' the title is quoted only when non-empty, e.g. Kanal 3 "Druck".
    ''' </summary>
    Private Sub WerteArray_Pruefen(ByRef Werte As Object, ByVal Titel As String)
        If Werte Is Nothing Then
            Dim AnzahlKanaele As Integer = Me.Kanalliste.Count
            Dim sKanalInfo As String = (AnzahlKanaele + 1).ToString & " "
            If Titel <> "" Then sKanalInfo += """" & Titel & """ "
            If Me.bExceptionAusloesen = True Then _
            Throw New DIAdemException("Für Kanal " & sKanalInfo & "wurden keine Daten übergeben !")
        End If
    End Sub

    Private Kommentar102Liste As String()
    Private Kommentar106Liste As String()
    Private BezeichnungDatensatz101 As String
    Private Bearbeiter103 As String
    ''' <summary>
    ''' The type chooses the element width written per value: 4 bytes for INT32 and REAL32, 8 for
    ''' REAL64. The APPEND position calculation relies on these widths.
    ''' </summary>
    Public Enum DIAdemDatentyp
        INT32 = 0
        REAL32 = 1
        REAL64 = 2
    End Enum
    ''' <summary>
    ''' BLOCK writes one value of every channel per row; CHANNEL writes each channel's values as one
    ''' contiguous run.
    ''' </summary>
    Public Enum DIAdemSchreibModus
        CHANNEL = 0
        BLOCK = 1
    End Enum
    ''' <summary>
    ''' Kanäle werden bereits vollständig im Speicher gehalten, um Datenkonsistenz zu wahren.
    ''' </summary>
    ''' <remarks>
    ''' An die Klasse übergebene Array-Referenzen sollten somit erst wieder freigegeben werden, wenn die Daten geschrieben wurden (danach reicht es aus, alles zu löschen).
    ''' </remarks>
    Private Class cKanalInfo
        ''' <summary>
        ''' Written to header keys 200, 201 and 202 as given, without the 72-character cut applied
        ''' to the data-set fields.
        ''' </summary>
        Public Titel, Einheit, Kommentar As String
        ''' <summary>
        ''' StartIndex is the first array index used. AnzahlWerte is used only in CHANNEL mode;
        ''' block callers pass 0 and AnzahlWerteAlle decides the count.
        ''' </summary>
        Public StartIndex, AnzahlWerte As Integer
        ''' <summary>
        ''' Only written as header keys 241 and 240; the stored values themselves stay unscaled.
        ''' </summary>
        Public Verstaerkung, Offset As Double
        ''' <summary>
        ''' Holds an Integer(), Single() or Double() array, the only types the NeuerKanal overloads
        ''' pass; each method below branches on which one it is.
        ''' </summary>
        Public Werte As Object

        Public Sub New(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal AnzahlWerte As Integer, ByRef Werte As Object, ByVal Verstaerkung As Double, ByVal Offset As Double)
            Me.Titel = Titel
            Me.Einheit = Einheit
            Me.Kommentar = Kommentar
            Me.StartIndex = StartIndex
            Me.AnzahlWerte = AnzahlWerte
            Me.Verstaerkung = Verstaerkung
            Me.Offset = Offset
            Me.Werte = Werte
        End Sub

        ''' <summary>
        ''' Returns the whole array length, ignoring StartIndex; the plausibility check subtracts
        ''' StartIndex itself.
        ''' </summary>
        Public Function Holen_Anzahl_Werte() As Integer
            If TypeOf (Me.Werte) Is Integer() Then
                Return CType(Me.Werte, Integer()).GetLength(0)
            ElseIf TypeOf (Me.Werte) Is Single() Then
                Return CType(Me.Werte, Single()).GetLength(0)
            ElseIf TypeOf (Me.Werte) Is Double() Then
                Return CType(Me.Werte, Double()).GetLength(0)
            End If
        End Function

        ''' <summary>
        ''' Fix truncates toward zero before CInt, so 2.9 gives 2 and -2.9 gives -2 rather than
        ''' rounding. Values outside the Int32 range raise OverflowException, which the writer
        ''' wraps.
        ''' </summary>
        Public Function KonvertiereWert_zu_INT32(ByVal Index As Integer) As Integer
            If TypeOf (Me.Werte) Is Integer() Then
                Return CType(Me.Werte, Integer())(Index)
            ElseIf TypeOf (Me.Werte) Is Single() Then
                Return CInt(Fix(CType(Me.Werte, Single())(Index)))
            ElseIf TypeOf (Me.Werte) Is Double() Then
                Return CInt(Fix(CType(Me.Werte, Double())(Index)))
            End If
        End Function

        ''' <summary>
        ''' Doubles are narrowed to the nearest Single. Integers widen implicitly but lose precision
        ''' above 2^24, e.g. 16777217 becomes 16777216.
        ''' </summary>
        Public Function KonvertiereWert_zu_REAL32(ByVal Index As Integer) As Single
            If TypeOf (Me.Werte) Is Integer() Then
                Return CType(Me.Werte, Integer())(Index)
            ElseIf TypeOf (Me.Werte) Is Single() Then
                Return CType(Me.Werte, Single())(Index)
            ElseIf TypeOf (Me.Werte) Is Double() Then
                Return CType(CType(Me.Werte, Double())(Index), Single)
            End If
        End Function

        ''' <summary>
        ''' All three element types widen to Double without loss.
        ''' </summary>
        Public Function KonvertiereWert_zu_REAL64(ByVal Index As Integer) As Double
            If TypeOf (Me.Werte) Is Integer() Then
                Return CType(Me.Werte, Integer())(Index)
            ElseIf TypeOf (Me.Werte) Is Single() Then
                Return CType(Me.Werte, Single())(Index)
            ElseIf TypeOf (Me.Werte) Is Double() Then
                Return CType(Me.Werte, Double())(Index)
            End If
        End Function
    End Class

    ''' <summary>
    ''' Insertion order fixes the column order in BLOCK layout, the file order in CHANNEL layout,
    ''' and the channel numbers written to keys 221 and 262.
    ''' </summary>
    Private Kanalliste As New System.Collections.ArrayList

    ''' <summary>
    ''' The check runs before Add, so a rejected channel leaves the list unchanged; the three
    ''' overloads differ only in element type.
    ''' </summary>
    Friend Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal AnzahlWerte As Integer, ByRef Werte As Double(), Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        Me.WerteArray_Pruefen(Werte, Titel)
        Me.Kanalliste.Add(New cKanalInfo(Titel, Einheit, Kommentar, StartIndex, AnzahlWerte, Werte, Verstaerkung, Offset))
    End Sub
    Friend Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal AnzahlWerte As Integer, ByRef Werte As Single(), Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        Me.WerteArray_Pruefen(Werte, Titel)
        Me.Kanalliste.Add(New cKanalInfo(Titel, Einheit, Kommentar, StartIndex, AnzahlWerte, Werte, Verstaerkung, Offset))
    End Sub
    Friend Sub NeuerKanal(ByVal Titel As String, ByVal Einheit As String, ByVal Kommentar As String, ByVal StartIndex As Integer, ByVal AnzahlWerte As Integer, ByRef Werte As Integer(), Optional ByVal Verstaerkung As Double = 1, Optional ByVal Offset As Double = 0)
        Me.WerteArray_Pruefen(Werte, Titel)
        Me.Kanalliste.Add(New cKanalInfo(Titel, Einheit, Kommentar, StartIndex, AnzahlWerte, Werte, Verstaerkung, Offset))
    End Sub

    ''' <summary>
    ''' Nothing becomes an empty string, and longer text is cut to its first 72 characters, e.g. an
    ''' 80-character name loses its last 8.
    ''' </summary>
    Private Function Max72Zeichen(ByVal Wort As String) As String
        If Wort Is Nothing Then
            Wort = ""
        ElseIf Wort.Length > 72 Then
            Wort = Wort.Substring(0, 72)
        End If
        Return Wort
    End Function

    ''' <summary>
    ''' Leaves both comment lists Nothing, so Datensatzinfo_Hinzufuegen must run again before the
    ''' next write. The decimation counter in schreibeDIAdemDateien is not reset.
    ''' </summary>
    Public Sub LoescheKanaele()
        Me.Kommentar102Liste = Nothing
        Me.Kommentar106Liste = Nothing
        Me.BezeichnungDatensatz101 = Nothing
        Me.Bearbeiter103 = Nothing
        Me.Kanalliste.Clear()
    End Sub

    ''' <summary>
    ''' CREATE truncates the binary file. APPEND adds to its end and takes the earlier value count
    ''' from the old header. The header itself is always rewritten.
    ''' </summary>
    Public Enum DIAdemDateiModus
        CREATE = 0
        APPEND = 1
    End Enum
    ''' <summary>
    ''' Runs in two Try blocks: the first validates and derives the file names, the second writes
    ''' the binary file and then the header. Each block rewraps any exception, including its own
    ''' DIAdemException, into a new DIAdemException carrying the message and stack trace.
    ''' </summary>
    Friend Function schreibeDIAdemDateien(ByVal Dateiname As String, ByVal Typ As DIAdemDatentyp, ByVal AnzahlWerteAlle As Integer, ByVal SchreibModus As DIAdemSchreibModus, ByVal DateiModus As DIAdemDateiModus, Optional ByVal MessfrequenzTeiler As Integer = 1) As Boolean
        Dim fs As System.IO.FileStream = Nothing
        Dim Headerdatei As String = ""
        Dim Datendatei As String = ""
        Dim AnzahlWerteBisher As Integer = 0

        ' A Static local keeps its value between calls on this instance, so the decimation phase
        ' carries over from one appended block to the next.
        Static sMessfrequenzTeiler As Integer = 1

        'Initialisierung
        Dim AnzahlZeilen As Integer = 0, Counter2 As Integer = 0
        Dim sKanalInfo As String

        'Plausibilitätsprüfung
        'Prüfen, inwieweit die Anzahl der Werte aller möglichen Kanäle übereinstimmen.
        Try
            ' Counter2 serves here as the 1-based channel number for messages and is reused later
            ' as a loop variable.
            For Each o As cKanalInfo In Me.Kanalliste
                Counter2 += 1
                sKanalInfo = Counter2.ToString & " "
                If o.Titel <> "" Then sKanalInfo += """" & o.Titel & """ "
                Select Case SchreibModus
                    Case DIAdemSchreibModus.BLOCK
                        ' Example: 1000 values with StartIndex 10 leave 990, so 990 rows pass and
                        ' 991 fail.
                        If o.Holen_Anzahl_Werte - o.StartIndex < AnzahlWerteAlle Then _
                        If bExceptionAusloesen = True Then Throw New DIAdemException("Zu wenige Daten im Kanal " & sKanalInfo & "! Bitte Startindex überprüfen.")
                    Case DIAdemSchreibModus.CHANNEL
                        If o.Holen_Anzahl_Werte - o.StartIndex < o.AnzahlWerte Then _
                        If bExceptionAusloesen = True Then Throw New DIAdemException("Zu wenige Daten im Kanal " & sKanalInfo & "! Bitte Startindex überprüfen.")
                End Select
            Next

            ' -Dateinamen prüfen und vereinheitlichen
            If System.IO.Path.GetFileNameWithoutExtension(Dateiname) = "" Then _
            If bExceptionAusloesen = True Then Throw New DIAdemException("Angabe für Dateiname fehlt!")
            ' The text header goes to Headerdatei with .DAT, and the binary values go to
            ' Datendatei with the type extension, so 211 names the binary file. The comparison is
            ' case-sensitive, so a name ending in .dat gets .DAT added.
            If System.IO.Path.GetExtension(Dateiname) <> ".DAT" Then Headerdatei = Dateiname & ".DAT" Else Headerdatei = Dateiname
            ' -Dateinamen pruefen und vereinheitlichen
            Select Case Typ
                ' Example: "run" gives header "run.DAT" and data file "run.I32".
                Case DIAdemDatentyp.INT32
                    Datendatei = System.IO.Path.ChangeExtension(Headerdatei, ".I32")
                Case DIAdemDatentyp.REAL32
                    Datendatei = System.IO.Path.ChangeExtension(Headerdatei, ".R32")
                Case DIAdemDatentyp.REAL64
                    Datendatei = System.IO.Path.ChangeExtension(Headerdatei, ".R64")
            End Select
        Catch oExc As Exception
            ' The outer message marks this as an input error, separate from write errors below.
            Throw New DIAdemException("Fehler bei der Datenübergabe !" & vbNewLine & oExc.Message & vbCrLf & vbCrLf & oExc.StackTrace)
        End Try

        ' -Streams öffnen
        Try
            Select Case DateiModus
                ' FileMode.Create overwrites an existing value file.
                Case DIAdemDateiModus.CREATE : fs = New System.IO.FileStream(Datendatei, IO.FileMode.Create)
                Case DIAdemDateiModus.APPEND
                    ' Append mode opens at the end, so fs.Position later equals the existing byte
                    ' length.
                    fs = New System.IO.FileStream(Datendatei, IO.FileMode.Append)
                    ' Without an existing header, AnzahlWerteBisher stays 0.
                    If System.IO.File.Exists(Headerdatei) = True Then
                        Using str_Reader As New System.IO.StreamReader(Headerdatei, System.Text.Encoding.Default)
                        Dim lin As String
                        Dim Kennzahl As String = ""
                        With str_Reader
                            ' Stops at the first line beginning with 220, which is the first
                            ' channel header's value count. In BLOCK layout every channel carries
                            ' the same 220 value.
                            Do
                                lin = .ReadLine
                                If lin Is Nothing Then
                                    .Close()
                                    If Me.bExceptionAusloesen = True Then Throw New DIAdemException("Format der Headerdatei nicht konsistent!" & Environment.NewLine & "Schreibvorgang wurde abgebrochen.")
                                End If
                                If lin.Length >= 3 Then Kennzahl = lin.Substring(0, 3)
                                If Kennzahl = "220" Then Exit Do
                            Loop
                            ' Substring(4) skips "220,", e.g. "220,500" gives 500; non-numeric
                            ' text makes Parse throw, and the Catch below wraps it.
                            AnzahlWerteBisher = Integer.Parse(lin.Substring(4))
                            .BaseStream.Flush()
                            .Close()
                        End With
                        End Using
                    End If
            End Select
            Dim ZielstromSync As System.IO.BinaryWriter
            ' Each Write overload emits the converted value's binary form: 4 bytes for Integer and
            ' Single, 8 for Double.
            ZielstromSync = New System.IO.BinaryWriter(fs, System.Text.Encoding.Default)

            Select Case SchreibModus
                Case DIAdemSchreibModus.BLOCK
                    ' Block layout interleaves the channels, so each written row holds one value
                    ' of every channel in list order. AnzahlZeilen counts only the rows actually
                    ' written.
                    For Counter2 = 0 To AnzahlWerteAlle - 1
                        ' Example with divisor 3 and counter starting at 1: rows 0 and 1 are
                        ' skipped, row 2 is written and the counter resets, then row 5, 8 and so
                        ' on. Divisor 1 writes every row, and 0 or less also writes all rows.
                        If MessfrequenzTeiler <= sMessfrequenzTeiler Then
                            sMessfrequenzTeiler = 0
                            AnzahlZeilen += 1
                            For Each oKanalInfo As cKanalInfo In Me.Kanalliste
                                Select Case Typ
                                    Case DIAdemDatentyp.INT32
                                        ' zu nutzen, wenn fmWWWW als fm32 geschrieben wird !
                                        ZielstromSync.Write(oKanalInfo.KonvertiereWert_zu_INT32(Counter2 + oKanalInfo.StartIndex))
                                    Case DIAdemDatentyp.REAL32
                                        'zu nutzen, wenn fmWWWW als Float geschrieben wird !
                                        ZielstromSync.Write(oKanalInfo.KonvertiereWert_zu_REAL32(Counter2 + oKanalInfo.StartIndex))
                                    Case DIAdemDatentyp.REAL64
                                        'zu nutzen, wenn fmWWWW als double geschrieben wird !
                                        ZielstromSync.Write(oKanalInfo.KonvertiereWert_zu_REAL64(Counter2 + oKanalInfo.StartIndex))
                                End Select
                            Next
                        End If
                        ' Counts every row, including skipped ones, which keeps the spacing
                        ' between written rows constant.
                        sMessfrequenzTeiler += 1
                    Next
                Case DIAdemSchreibModus.CHANNEL
                    ' In APPEND mode the new channels follow the values already in the binary
                    ' file; their number (0 after CREATE) moves the start positions in the header.
                    AnzahlWerteBisher = CInt(fs.Position \ If(Typ = DIAdemDatentyp.REAL64, 8, 4))
                    For Each oKanalInfo As cKanalInfo In Me.Kanalliste
                        ' Example: StartIndex 5 with AnzahlWerte 3 writes indices 5, 6 and 7.
                        For Counter2 = oKanalInfo.StartIndex To oKanalInfo.StartIndex + oKanalInfo.AnzahlWerte - 1
                            Select Case Typ
                                Case DIAdemDatentyp.INT32
                                    ' zu nutzen, wenn fmWWWW als fm32 geschrieben wird !
                                    ZielstromSync.Write(oKanalInfo.KonvertiereWert_zu_INT32(Counter2))
                                Case DIAdemDatentyp.REAL32
                                    'zu nutzen, wenn fmWWWW als Float geschrieben wird !
                                    ZielstromSync.Write(oKanalInfo.KonvertiereWert_zu_REAL32(Counter2))
                                Case DIAdemDatentyp.REAL64
                                    'zu nutzen, wenn fmWWWW als double geschrieben wird !
                                    ZielstromSync.Write(oKanalInfo.KonvertiereWert_zu_REAL64(Counter2))
                            End Select
                        Next
                    Next
            End Select

            ' -Streams schließen
            ZielstromSync.Close()
            fs.Close()

            ' -Headerinfo-Datei schreiben
            ' -Schreibvorgang initialisieren
            Dim objStreamWriter As System.IO.StreamWriter
            ' The second argument False truncates the header, so it is fully rewritten even in
            ' APPEND mode, and only after the binary file is closed.
            objStreamWriter = New System.IO.StreamWriter(Headerdatei, False, System.Text.Encoding.Default)
            With objStreamWriter

                .WriteLine("DIAEXTENDED  {@:ENGLISH")
                .WriteLine()

                'Globalen Header einfügen
                .WriteLine("#BEGINGLOBALHEADER")
                .WriteLine("  1,WINDOWS 32Bit")
                .WriteLine("  2,{@R:810 {@V:8.10.1292 {@F:4.00")

                ' Datensatz-Bezeichnung und Version
                .WriteLine("101," & Max72Zeichen(Me.BezeichnungDatensatz101))
                'Unterschiedliche Länge abfangen
                If Me.Kommentar106Liste.Length >= Me.Kommentar102Liste.Length Then
                    For Counter2 = 0 To Me.Kommentar106Liste.Length - 1
                        .WriteLine("106," & Max72Zeichen(Me.Kommentar106Liste(Counter2)))
                        If Counter2 > Me.Kommentar102Liste.Length - 1 Then
                            .WriteLine("102,")
                        Else
                            .WriteLine("102," & Max72Zeichen(Me.Kommentar102Liste(Counter2)))
                        End If
                    Next
                Else
                    For Counter2 = 0 To Me.Kommentar102Liste.Length - 1
                        If Counter2 > Me.Kommentar106Liste.Length - 1 Then
                            .WriteLine("106,")
                        Else
                            .WriteLine("106," & Max72Zeichen(Me.Kommentar106Liste(Counter2)))
                        End If
                        .WriteLine("102," & Max72Zeichen(Me.Kommentar102Liste(Counter2)))
                    Next
                End If

                .WriteLine("103," & Max72Zeichen(Me.Bearbeiter103))
                ' The date and time use the current culture's short date and long time formats.
                .WriteLine("104," & Today.ToShortDateString)
                .WriteLine("105," & TimeOfDay.ToLongTimeString)
                .WriteLine("110,#dd.mm.yyyy hh:nn:ss")
                .WriteLine("111, 9.90000000000000E+0034")
                .WriteLine("112,High -> Low")
                .WriteLine("#ENDGLOBALHEADER")

                ' Header start positions are 1-based, so a new file starts at 1.
                Dim Channel_Startindex As Integer = 1 + AnzahlWerteBisher
                Counter2 = 0
                For Each oKanalInfo As cKanalInfo In Me.Kanalliste
                    Counter2 += 1

                    .WriteLine()
                    .WriteLine("#BEGINCHANNELHEADER")
                    .WriteLine("200," & oKanalInfo.Titel)
                    .WriteLine("201," & oKanalInfo.Kommentar)
                    .WriteLine("202," & oKanalInfo.Einheit)
                    .WriteLine("210,EXPLICIT")
                    .WriteLine("211," & System.IO.Path.GetFileName(Datendatei))
                    Select Case SchreibModus
                        Case DIAdemSchreibModus.BLOCK : .WriteLine("213,BLOCK")
                        Case DIAdemSchreibModus.CHANNEL : .WriteLine("213,CHANNEL")
                    End Select
                    Select Case Typ
                        Case DIAdemDatentyp.INT32 : .WriteLine("214,INT32")
                        Case DIAdemDatentyp.REAL32 : .WriteLine("214,REAL32")
                        Case DIAdemDatentyp.REAL64 : .WriteLine("214,REAL64")
                    End Select

                    Select Case SchreibModus
                        Case DIAdemSchreibModus.BLOCK
                            ' Example: 500 old rows plus 200 new rows give 700. 221 is the
                            ' channel's column within a row and 222 the number of columns.
                            .WriteLine("220," & (AnzahlZeilen + AnzahlWerteBisher).ToString)
                            .WriteLine("221," & Counter2.ToString)
                            .WriteLine("222," & Me.Kanalliste.Count.ToString)
                        Case DIAdemSchreibModus.CHANNEL
                            .WriteLine("220," & oKanalInfo.AnzahlWerte.ToString)
                            .WriteLine("221," & Channel_Startindex.ToString)

                            ' Channel layout stores the channels one after another, so each start
                            ' index is the previous one plus its value count. Channels of 100 and
                            ' 50 values start at 1 and 101 in a new file, after the old values when
                            ' appending.
                            Channel_Startindex = oKanalInfo.AnzahlWerte + Channel_Startindex

                            .WriteLine("222,")
                    End Select

                    ' Cultures with a decimal comma produce "0,5"; the replacement turns it into
                    ' "0.5".
                    .WriteLine("240," & oKanalInfo.Offset.ToString.Replace(","c, "."c))
                    .WriteLine("241," & oKanalInfo.Verstaerkung.ToString.Replace(","c, "."c))
                    .WriteLine("250,")
                    .WriteLine("251,")
                    .WriteLine("252,No")
                    .WriteLine("253,not monotone")
                    .WriteLine("260,Numeric")
                    .WriteLine("261,1")
                    ' The same 1-based channel number as the loop counter, matching 221 in BLOCK
                    ' layout.
                    .WriteLine("262," & Counter2.ToString)

                    .WriteLine("#ENDCHANNELHEADER")
                Next

                .Close()
            End With
        Catch oExc As Exception
            ' fs is Nothing if the failure came before the stream was opened, so only an opened
            ' value stream is closed before rethrowing.
            If fs IsNot Nothing Then fs.Close()
            Throw New DIAdemException("Fehler beim Schreiben der Dateien !" & vbNewLine & oExc.Message & vbCrLf & vbCrLf & oExc.StackTrace)
        End Try

        ' Reached only on success; every failure leaves by an exception.
        Return True
    End Function
    
    ''' <summary>
    ''' Carries only a message; every error this class raises, including wrapped ones, uses this
    ''' type.
    ''' </summary>
    Public Class DIAdemException : Inherits System.Exception
        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
    End Class
#End Region

End Class
