' Shows a calibration form whose group box holds between 1 and 32 channel rows of type
' Kalibrierung, kept in arlKanaele in channel order. Designer properties store style settings in
' fields and then push them to every row through Einstellungen_uebernehmen. Indexed properties and
' the conversion functions take a 1-based channel number and forward to the row at list index
' Kanalnummer - 1. KanalAnzahl creates or detaches rows and moves the user area below them, while
' the two resize handlers size the group boxes, stretch the rows and place the column headers. A
' language-change handler switches the captions and error texts between German and English.
Imports System.ComponentModel

Public Class J_Kalibrierung
    Inherits J_Form
#Region "Variablen"

    ''' <summary>
    ''' Number of rows currently in arlKanaele. It starts at 1 because the constructor registers the
    ''' designer row UserKalEingang1 as channel 1.
    ''' </summary>
    Private intKanalAnzahl As Integer = 1                       'Zählt Anazahl der Kanäle
    ''' <summary>
    ''' Pixel gap between rows. It also serves as the horizontal gap between header columns and as
    ''' padding in the group box layout.
    ''' </summary>
    Private intKanalAbstand As Integer = 4                      'Setzt Abstand der Kanäle
    ''' <summary>
    ''' Height reserved for the buttons when KanalAnzahl recomputes the form height after the first
    ''' layout.
    ''' </summary>
    Private intButtonSize As Integer = 55                       'Setzt Button Größe
    Private intHeaderSize As Integer = 56                       'Setzt Größe vom Dialog einblenden
    ''' <summary>
    ''' Extra left padding that the header labels get in GrbAnalogIn_Resize.
    ''' </summary>
    Private intAbstandBeschriftung As Integer = 4               'Setzt Abstand der Beschriftung

    'Variablen für Style
    Private arlKanaele As New ArrayList                  'Speichert Kanäle in einem ARRAY
    ''' <summary>
    ''' Units are handed out by position: element 0 goes to channel 1, element 1 to channel 2, and
    ''' so on. A row past the end of the array gets an empty text.
    ''' </summary>
    Private strEinheiten() As String = {""}                     'Speichert Einheiten
    ''' <summary>
    ''' Quantities are handed out by the same positional rule as strEinheiten.
    ''' </summary>
    Private strGroessen() As String = {""}                      'Speichert Größen
    ''' <summary>
    ''' Number format string passed to each row's Format property.
    ''' </summary>
    Private strFormat As String = "0.00"                        'Legt Format der Zahl fest
    ''' <summary>
    ''' Stays False until KanalAnzahl is first set. That first set runs the full layout through
    ''' J_Kalibrierung_Resize, and later sets only recompute Me.Height.
    ''' </summary>
    Private blnIstErstellt As Boolean = False                   'Überprüft ob fertig geladen
    Private blnTarierung As Boolean = False                     'Überprüft ob Tarierung geladen  
    Private blnNummerierung As Boolean = True                   'Überprüft ob Nummerierung geladen
    Private blnEinheitIstEditierbar As Boolean = True           'Setzt Einheit Editierbar
    Private blnGroesseIstEditierbar As Boolean = True           'Setzt Größe lEditierbar
    ''' <summary>
    ''' Caption of the user area group box, applied immediately by the Beschriftung setter.
    ''' </summary>
    Private strBeschriftung As String = ""                      'Speichert Beschriftung des Anwenderbereichs
    ''' <summary>
    ''' Copied from the enclosing J_Form's Englisch flag whenever the language changes.
    ''' </summary>
    Private blnEnglisch As Boolean = False
    ''' <summary>
    ''' The caption fields start with German texts. J_Kalibrierung_SpracheGeaendert overwrites them
    ''' and then writes them to the group box and header labels.
    ''' </summary>
    Private strGrbAnalogIn As String = "Analoge Eingänge des AlreVia-Systems"
    Private strNummer As String = "Nr."
    Private strGrösse As String = "Grösse"
    Private strEinheit As String = "Einheit"
    Private strVerstärkung As String = "Verstärkung"
    Private strOffset As String = "Offset"
    Private strTara As String = "Tara"

    'Funktion: Digitnachwert
    Private strDieKanalnummerLiegtAuserhalbDesGültigenBereichs As String = _
    "Die Kanalnummer liegt auserhalb des gültigen Bereichs."
    ''' <summary>
    ''' The three message fields are joined line by line in every conversion function's error box.
    ''' The last one is followed by the current KanalAnzahl and a period.
    ''' </summary>
    Private strDieKleinsteKanalnummerIst1 As String = "Die kleinste Kanalnummer ist 1."
    Private strDieGrößteKanalnummerIst As String = "Die größte Kanalnummer ist "

#End Region

#Region "Konstruktor"


    ''' <summary>
    ''' Builds the designer controls and registers the first row. It then subscribes to language
    ''' changes so the captions can be translated.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' Puts the designer row at index 0 before any property runs. KanalAnzahl, the indexers and
        ' the layout code all assume channel 1 is present in the list.
        arlKanaele.Add(UserKalEingang1)
        'Nach dem Aufruf der InitializeComponent()-Methode Initialisierungen hinzufügen.
        AddHandler SpracheGeaendert, AddressOf J_Kalibrierung_SpracheGeaendert
    End Sub

#End Region

#Region "Funktionen"
    'Übernahme der Einstellungen aller Kanäle. Werden in Style Variablen gespeichert
    Private Sub Einstellungen_uebernehmen()
        ' i and j advance separately, so each array is consumed only while it still has elements.
        ' For example, Einheiten {"V","A"} and three rows give V, A and an empty unit.
        Dim i As Integer = 0            'Zählt Kanäle
        Dim j As Integer = 0            'Zählt Kanäle

        ' Walks the rows in list order, which is channel order, so array position and channel
        ' number stay aligned.
        For Each kanal As Kalibrierung In arlKanaele
            ' One flag drives both ReadOnly and Speichern, so a field that cannot be edited also
            ' has Speichern turned off.
            kanal.J_TxtEinheit.ReadOnly = Not blnEinheitIstEditierbar
            kanal.J_TxtEinheit.Speichern = blnEinheitIstEditierbar
            kanal.J_TxtGroesse.ReadOnly = Not blnGroesseIstEditierbar
            kanal.J_TxtGroesse.Speichern = blnGroesseIstEditierbar
            ' Tarierung and Nummerierung are copied onto every row here, which overrides whatever
            ' the row had when KanalAnzahl created it.
            kanal.Tarierung = blnTarierung
            kanal.Nummerierung = blnNummerierung
            kanal.Format = strFormat
            If strEinheiten.Length > i Then
                kanal.J_TxtEinheit.Text = strEinheiten(i)
                i += 1
            Else
                kanal.J_TxtEinheit.Text = ""
            End If

            If strGroessen.Length > j Then
                kanal.J_TxtGroesse.Text = strGroessen(j)
                j += 1
            Else
                kanal.J_TxtGroesse.Text = ""
            End If
        Next

    End Sub
#End Region

#Region "Eigenschaften"

    <DefaultValue(False), _
    Description("Gibt an, ob das Tarierfenster sichtbar ist."), _
    Category("Jaeger")> _
    Public Property Tarierung() As Boolean
        Get
            Return blnTarierung
        End Get
        Set(ByVal Value As Boolean)
            ' The value is stored first because Einstellungen_uebernehmen reads the field. Then
            ' the header label is shown or hidden, and the header layout is rerun.
            blnTarierung = Value
            Einstellungen_uebernehmen()
            J_LblTara.Visible = blnTarierung
            ' The handler is called directly with Nothing as its EventArgs because it ignores both
            ' arguments.
            GrbAnalogIn_Resize(Me, Nothing)
        End Set
    End Property


    <Category("Jaeger"), _
    DefaultValue(True), _
    Description("Gibt an ob Nummerierung sichtbar ist.")> _
    Public Property Nummerierung() As Boolean
        Get
            Return blnNummerierung
        End Get
        Set(ByVal Value As Boolean)
            ' GrbAnalogIn_Resize reads blnNummerierung to choose the header offset. The field must
            ' therefore be set before that handler is rerun below.
            blnNummerierung = Value
            Einstellungen_uebernehmen()
            J_LblNummer.Visible = blnNummerierung
            GrbAnalogIn_Resize(Me, Nothing)
        End Set
    End Property

    <DefaultValue(True), _
    Description("Stringliste mit den Einheiten."), _
    Category("Jaeger")> _
    Public Property Einheiten() As String()
        Get
            Return strEinheiten
        End Get
        Set(ByVal Value() As String)
            ' Only the array reference is kept. Later changes to the caller's array reach the rows
            ' only when a setter calls Einstellungen_uebernehmen again.
            strEinheiten = Value
            Einstellungen_uebernehmen()
        End Set
    End Property

    <DefaultValue(True), _
    Description("Stringliste mit den Größen."), _
    Category("Jaeger")> _
    Public Property Groessen() As String()
        Get
            Return strGroessen
        End Get
        Set(ByVal Value() As String)
            ' Same positional rule as Einheiten. A shorter array leaves the remaining rows with an
            ' empty quantity.
            strGroessen = Value
            Einstellungen_uebernehmen()
        End Set
    End Property

    <DefaultValue(True), _
    Category("Jaeger"), _
    Description("Gibt an ob die Einheit zur Laufzeit editierbar ist.")> _
    Public Property EinheitIstEditierbar() As Boolean
        Get
            Return blnEinheitIstEditierbar
        End Get
        Set(ByVal Value As Boolean)
            ' Takes effect at once on all existing rows through Einstellungen_uebernehmen.
            blnEinheitIstEditierbar = Value
            Einstellungen_uebernehmen()
        End Set
    End Property


    <DefaultValue(True), _
    Category("Jaeger"), _
    Description("Gibt an ob die Größe zur Laufzeit editierbar ist.")> _
    Public Property GroesseIstEditierbar() As Boolean
        Get
            Return blnGroesseIstEditierbar
        End Get
        Set(ByVal Value As Boolean)
            blnGroesseIstEditierbar = Value
            Einstellungen_uebernehmen()
        End Set
    End Property

    ''' <summary>
    ''' Default property, so form(n) reads or writes the unit of channel n. Channel 0 or a number
    ''' above KanalAnzahl makes the ArrayList throw, and the exception goes to Fehler_ausgeben while
    ''' the getter returns "0".
    ''' </summary>
    Default Public Property Einheit(ByVal Kanalnummer As Integer) As String
        Get
            Try
                Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).Einheit
            Catch ex As Exception
                Call Fehler_ausgeben(ex)
                Return "0"
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                CType(arlKanaele(Kanalnummer - 1), Kalibrierung).Einheit = Value
            Catch ex As Exception
                Call Fehler_ausgeben(ex)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Same 1-based lookup as Einheit, but on an invalid channel the getter returns an empty
    ''' string.
    ''' </summary>
    Public Property Groesse(ByVal Kanalnummer As Integer) As String
        Get
            Try
                Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).Groesse
            Catch ex As Exception
                Call Fehler_ausgeben(ex)
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                CType(arlKanaele(Kanalnummer - 1), Kalibrierung).Groesse = Value
            Catch ex As Exception
                Call Fehler_ausgeben(ex)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Tara, Verstaerkung and Offset follow the same pattern. They read or write the row at
    ''' Kanalnummer - 1, and any exception is passed to Fehler_ausgeben.
    ''' </summary>
    Public Property Tara(ByVal Kanalnummer As Integer) As Double
        Get
            Try
                Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).Tara
            Catch ex As Exception
                Call Fehler_ausgeben(ex)
            End Try
        End Get
        Set(ByVal Value As Double)
            Try
                CType(arlKanaele(Kanalnummer - 1), Kalibrierung).Tara = Value
            Catch ex As Exception
                Call Fehler_ausgeben(ex)
            End Try
        End Set
    End Property

    Public Property Verstaerkung(ByVal Kanalnummer As Integer) As Double
        Get
            Try
                Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).Verstaerkung
            Catch ex As Exception
                Call Fehler_ausgeben(ex)
            End Try
        End Get
        Set(ByVal Value As Double)
            Try
                CType(arlKanaele(Kanalnummer - 1), Kalibrierung).Verstaerkung = Value
            Catch ex As Exception
                Call Fehler_ausgeben(ex)
            End Try
        End Set
    End Property

    Public Property Offset(ByVal Kanalnummer As Integer) As Double
        Get
            Try
                Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).Offset
            Catch ex As Exception
                Call Fehler_ausgeben(ex)
            End Try
        End Get
        Set(ByVal Value As Double)
            Try
                CType(arlKanaele(Kanalnummer - 1), Kalibrierung).Offset = Value
            Catch ex As Exception
                Call Fehler_ausgeben(ex)
            End Try
        End Set
    End Property


    <Category("Jaeger"), _
    DefaultValue(""), _
    Description("Beschriftung für die Groupbox des Anwenderbereichs.")> _
    Public Property Beschriftung() As String
        Get
            Return strBeschriftung
        End Get
        Set(ByVal Value As String)
            ' The group box caption is updated immediately instead of waiting for a layout pass.
            strBeschriftung = Value
            GrbAnwenderBereich.Text = strBeschriftung
        End Set
    End Property


    ''' <summary>
    ''' Adds or removes rows at the end so that arlKanaele always holds exactly KanalAnzahl rows.
    ''' </summary>
    <DefaultValue(1), _
       Description("Gibt die Anzahl der analogen Eingangskanäle an."), _
       Category("Jaeger")> _
       Public Property KanalAnzahl() As Integer
        Get
            Return intKanalAnzahl
        End Get
        Set(ByVal Value As Integer)
            Dim nKalibrierung As Kalibrierung
            Dim ctrLoesche As Control
            ' A value outside 1 to 32 changes nothing in the layout, but Einstellungen_uebernehmen
            ' below still runs.
            If Value >= 1 And Value <= 32 Then
                If Value > intKanalAnzahl Then   'hinzufügen neuer kanäle, wenn anzahl kleiner als value
                    Do
                        ' A new row copies its position, size and flags from UserKalEingang1, so
                        ' changes to the first row's geometry carry over to later rows.
                        nKalibrierung = New Kalibrierung
                        nKalibrierung.Parent = GrbAnalogIn
                        ' The name carries the new channel number. The removal loop finds rows by
                        ' this name, so both places must build it the same way.
                        nKalibrierung.Name = "UserKalEingang" & (intKanalAnzahl + 1).ToString
                        nKalibrierung.Visible = True
                        nKalibrierung.Left = UserKalEingang1.Left
                        nKalibrierung.Height = UserKalEingang1.Height
                        nKalibrierung.Nummerierung = UserKalEingang1.Nummerierung
                        nKalibrierung.Tarierung = UserKalEingang1.Tarierung
                        nKalibrierung.Width = UserKalEingang1.Width
                        ' Stacks rows by count. With row height 20, gap 4 and two existing rows,
                        ' the new row sits 48 pixels below channel 1.
                        nKalibrierung.Top = UserKalEingang1.Top + (UserKalEingang1.Height + intKanalAbstand) * intKanalAnzahl
                        intKanalAnzahl += 1
                        ' The counter is raised before Nummer is set, so the displayed number is
                        ' the 1-based channel number.
                        nKalibrierung.Nummer = intKanalAnzahl
                        ' The 0-based array index of the new row is intKanalAnzahl - 1. The third
                        ' channel, for example, takes strGroessen(2) if that element exists.
                        If strGroessen.Length > intKanalAnzahl - 1 Then
                            nKalibrierung.Groesse = strGroessen(intKanalAnzahl - 1)
                        End If
                        If strEinheiten.Length > intKanalAnzahl - 1 Then
                            nKalibrierung.Einheit = strEinheiten(intKanalAnzahl - 1)
                        End If


                        arlKanaele.Add(nKalibrierung)
                    Loop While intKanalAnzahl < Value
                End If
                ' Rows are removed from the end, highest channel first, until the count matches
                ' Value.
                If Value < intKanalAnzahl Then   'Überzählige controls löschen
                    Do
                        Dim strKanalName As String = "UserKalEingang" & intKanalAnzahl.ToString
                        ' Each control named after the current last channel is detached from the
                        ' group box by clearing its Parent.
                        For Each ctrLoesche In GrbAnalogIn.Controls
                            If ctrLoesche.Name = strKanalName Then
                                ctrLoesche.Parent = Nothing
                            End If
                        Next
                        ' Removes the same channel from the list so that list index and channel
                        ' number stay in step.
                        arlKanaele.RemoveAt(intKanalAnzahl - 1)
                        intKanalAnzahl -= 1
                    Loop While intKanalAnzahl > Value
                End If

                ' Places the user area 20 pixels plus one gap below the analog group box.
                GrbAnwenderBereich.Top = GrbAnalogIn.Top + GrbAnalogIn.Height + intKanalAbstand + 20
                If blnIstErstellt = True Then
                    ' Changing Me.Height raises Resize when the size actually changes, which
                    ' reruns J_Kalibrierung_Resize and resizes GrbAnalogIn for the new count.
                    Me.Height = GrbAnwenderBereich.Top + GrbAnwenderBereich.Height + intButtonSize + ButtonAbstandUnten
                Else
                    ' On the first set the full layout is called directly, and later sets rely on
                    ' the form height change instead.
                    J_Kalibrierung_Resize(Me, Nothing)
                    blnIstErstellt = True
                End If
            End If
            ' Applies styles and array texts to every row, including rows that were just added.
            Einstellungen_uebernehmen()
        End Set
    End Property

    <RefreshProperties(RefreshProperties.All), _
       DefaultValue("0.00"), _
       Description("Legt das Format fest, in dem der Zahlenwert angezeigt werden soll."), _
       Category("Jaeger")> _
    Public Property Format() As String
        Get
            Return strFormat
        End Get
        Set(ByVal Value As String)
            ' Each row reformats itself when Einstellungen_uebernehmen passes it the new format
            ' string.
            strFormat = Value
            Einstellungen_uebernehmen()
        End Set
    End Property


    ''' <summary>
    ''' Runs on resize and on activation. The analog box gets one extra row slot for the header
    ''' labels, so 3 channels with row height 20 and gap 4 give 4 * 24 + 10 = 106.
    ''' </summary>
    Private Sub J_Kalibrierung_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize, Me.Activated
        GrbAnalogIn.Height = (intKanalAnzahl + 1) * (UserKalEingang1.Height + intKanalAbstand) + 10
        GrbAnwenderBereich.Width = GrbAnalogIn.Width
        GrbAnwenderBereich.Left = GrbAnalogIn.Left
        GrbAnwenderBereich.Top = GrbAnalogIn.Height + GrbAnalogIn.Top + 6
        ' The user area fills the space down to BtnOK. It starts 6 pixels below the analog box and
        ' ends 6 pixels above the button.
        GrbAnwenderBereich.Height = BtnOK.Top - GrbAnalogIn.Height - GrbAnalogIn.Top - 12
    End Sub

    ''' <summary>
    ''' Stretches every row to the group box width, then places the five header labels in equal
    ''' steps of UserKalEingang1.Breite plus one gap.
    ''' </summary>
    Private Sub GrbAnalogIn_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles GrbAnalogIn.Resize
        Dim intBreitenverschub As Integer
        Dim kanal As Kalibrierung
        For Each kanal In arlKanaele
            kanal.Width = GrbAnalogIn.Width - 2 * ButtonAbstandRechts - intKanalAbstand
        Next

        J_LblNummer.Left = intKanalAbstand + intAbstandBeschriftung

        ' With numbering, the columns start right after the number label. If that label starts at
        ' 8 and is 30 wide, the offset is 38; without numbering it is 8.
        If blnNummerierung = True Then
            intBreitenverschub = J_LblNummer.Left + J_LblNummer.Width
            J_LblNummer.Visible = True
        Else
            intBreitenverschub = intKanalAbstand + intAbstandBeschriftung
            J_LblNummer.Visible = False
        End If

        ' Column k starts at offset + k * (gap + Breite). With offset 38, gap 4 and Breite 60, the
        ' columns start at 38, 102, 166, 230 and 294.
        J_LblGroesse.Left = intBreitenverschub + (intKanalAbstand + UserKalEingang1.Breite) * 0
        J_LblEinheit.Left = intBreitenverschub + (intKanalAbstand + UserKalEingang1.Breite) * 1
        J_LblVerstaerkung.Left = intBreitenverschub + (intKanalAbstand + UserKalEingang1.Breite) * 2
        J_LblOffset.Left = intBreitenverschub + (intKanalAbstand + UserKalEingang1.Breite) * 3
        J_LblTara.Left = intBreitenverschub + (intKanalAbstand + UserKalEingang1.Breite) * 4
    End Sub

#Region "Wertberechnungen"

    ''' <summary>
    ''' Forwards to the row of the given channel. Any exception, whether from the list index or from
    ''' the row's own conversion, shows the same localized range message built with the current
    ''' KanalAnzahl.
    ''' </summary>
    Public Function DigitNachWert(ByVal Kanalnummer As Integer, ByVal Digit As Integer) As Double
        Try
            Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).DigitNachWert(Digit)
        Catch ex As Exception
            MsgBox(strDieKanalnummerLiegtAuserhalbDesGültigenBereichs & vbNewLine & _
                    strDieKleinsteKanalnummerIst1 & vbNewLine & _
                    strDieGrößteKanalnummerIst & KanalAnzahl & ".")
        End Try
    End Function

    ''' <summary>
    ''' Double overload of the channel lookup above, with the same message on any exception.
    ''' </summary>
    Public Function DigitNachWert(ByVal Kanalnummer As Integer, ByVal Digit As Double) As Double
        Try
            Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).DigitNachWert(Digit)
        Catch ex As Exception
            MsgBox(strDieKanalnummerLiegtAuserhalbDesGültigenBereichs & vbNewLine & _
                    strDieKleinsteKanalnummerIst1 & vbNewLine & _
                    strDieGrößteKanalnummerIst & KanalAnzahl & ".")
        End Try
    End Function

    ''' <summary>
    ''' Value-to-digit conversion delegated to the channel's row, with the same error handling as
    ''' DigitNachWert.
    ''' </summary>
    Public Function WertNachDigit(ByVal Kanalnummer As Integer, ByVal wert As Double) As Integer
        Try
            Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).WertNachDigit(wert)
        Catch ex As Exception
            MsgBox(strDieKanalnummerLiegtAuserhalbDesGültigenBereichs & vbNewLine & _
                    strDieKleinsteKanalnummerIst1 & vbNewLine & _
                    strDieGrößteKanalnummerIst & KanalAnzahl & ".")
        End Try
    End Function

    Public Function WertNachDigit(ByVal Kanalnummer As Integer, ByVal wert As Integer) As Integer
        Try
            Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).WertNachDigit(wert)
        Catch ex As Exception
            MsgBox(strDieKanalnummerLiegtAuserhalbDesGültigenBereichs & vbNewLine & _
                    strDieKleinsteKanalnummerIst1 & vbNewLine & _
                    strDieGrößteKanalnummerIst & KanalAnzahl & ".")
        End Try
    End Function

    ''' <summary>
    ''' The Double and Integer overloads of AmplitudeNachDigit differ only in the argument type
    ''' passed on to the row.
    ''' </summary>
    Public Function AmplitudeNachDigit(ByVal Kanalnummer As Integer, ByVal wert As Double) As Integer
        Try
            Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).AmplitudeNachDigit(wert)
        Catch ex As Exception
            MsgBox(strDieKanalnummerLiegtAuserhalbDesGültigenBereichs & vbNewLine & _
                    strDieKleinsteKanalnummerIst1 & vbNewLine & _
                    strDieGrößteKanalnummerIst & KanalAnzahl & ".")
        End Try
    End Function

    Public Function AmplitudeNachDigit(ByVal Kanalnummer As Integer, ByVal wert As Integer) As Integer
        Try
            Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).AmplitudeNachDigit(wert)
        Catch ex As Exception
            MsgBox(strDieKanalnummerLiegtAuserhalbDesGültigenBereichs & vbNewLine & _
                    strDieKleinsteKanalnummerIst1 & vbNewLine & _
                    strDieGrößteKanalnummerIst & KanalAnzahl & ".")
        End Try
    End Function

    ''' <summary>
    ''' Digit-to-amplitude conversion delegated to the channel's row, in Integer and Double forms.
    ''' </summary>
    Public Function DigitNachAmplitude(ByVal Kanalnummer As Integer, ByVal digit As Integer) As Double
        Try
            Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).DigitNachAmplitude(digit)
        Catch ex As Exception
            MsgBox(strDieKanalnummerLiegtAuserhalbDesGültigenBereichs & vbNewLine & _
                    strDieKleinsteKanalnummerIst1 & vbNewLine & _
                    strDieGrößteKanalnummerIst & KanalAnzahl & ".")
        End Try
    End Function

    Public Function DigitNachAmplitude(ByVal Kanalnummer As Integer, ByVal digit As Double) As Double
        Try
            Return CType(arlKanaele(Kanalnummer - 1), Kalibrierung).DigitNachAmplitude(digit)
        Catch ex As Exception
            MsgBox(strDieKanalnummerLiegtAuserhalbDesGültigenBereichs & vbNewLine & _
                    strDieKleinsteKanalnummerIst1 & vbNewLine & _
                    strDieGrößteKanalnummerIst & KanalAnzahl & ".")
        End Try
    End Function


#End Region

#End Region

#Region "Sprachumschaltung2"
    ''' <summary>
    ''' Reads the English flag from the enclosing form. If there is no form, or it is not a J_Form,
    ''' the current texts stay and are still written to the controls.
    ''' </summary>
    Private Sub J_Kalibrierung_SpracheGeaendert(ByVal Verwaltung As J_Verwaltung)
        If Not FindForm() Is Nothing Then
            If TypeOf FindForm() Is J_Form Then
                blnEnglisch = CType(FindForm(), J_Form).Englisch
                If blnEnglisch Then
                    ' Both branches assign every text, so switching from English back to German
                    ' restores all captions and messages.
                    strGrbAnalogIn = "Analog Inputs of the AlreVia Systems"
                    strNummer = "No"
                    strGrösse = "Quantity"
                    strEinheit = "Unit"
                    strVerstärkung = "Gain"
                    strOffset = "Offset"
                    strTara = "Tara"
                    'Funktion: Digitnachwert
                    strDieKanalnummerLiegtAuserhalbDesGültigenBereichs = _
                    "The channel number is out of range."
                    strDieKleinsteKanalnummerIst1 = "The smalest channel number is 1."
                    strDieGrößteKanalnummerIst = "The largest channel number is "
                Else
                    strGrbAnalogIn = "Analoge Eingänge des AlreVia-Systems"
                    strNummer = "Nr."
                    strGrösse = "Grösse"
                    strEinheit = "Einheit"
                    strVerstärkung = "Verstärkung"
                    strOffset = "Offset"
                    strTara = "Tara"
                    'Funktion: Digitnachwert
                    strDieKanalnummerLiegtAuserhalbDesGültigenBereichs = _
                    "Die Kanalnummer liegt auserhalb des gültigen Bereichs."
                    strDieKleinsteKanalnummerIst1 = "Die kleinste Kanalnummer ist 1."
                    strDieGrößteKanalnummerIst = "Die größte Kanalnummer ist "
                End If
            End If
        End If

        ' The captions are applied in every case, after the branch has chosen the texts.
        GrbAnalogIn.Text = strGrbAnalogIn
        J_LblNummer.Text = strNummer
        J_LblGroesse.Text = strGrösse
        J_LblEinheit.Text = strEinheit
        J_LblVerstaerkung.Text = strVerstärkung
        J_LblOffset.Text = strOffset
        J_LblTara.Text = strTara
    End Sub
#End Region

End Class
