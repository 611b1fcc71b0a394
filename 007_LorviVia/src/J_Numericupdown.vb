' Wraps NumericUpDown so that its value is also held as a Double in dblAktWert, and makes the
' control take part in the form-wide J_Objekt passes: remember and restore, reset to a default,
' save to and load from a J_Verwaltung, and compare against either. Every path that changes
' dblAktWert (typed input or arrows via ValueChanged, DoubleWert, restore, reset, load) compares
' before assigning, raises DoubleWertHatSichGeaendert only on a real change, and writes dblAktWert
' back into Value. Because dblAktWert is updated before Value is set, the ValueChanged handler
' then finds both equal and does not raise the event again. Four Boolean flags decide which passes
' include the control.
Imports System.ComponentModel
''' <summary>
''' Value is the Decimal owned by NumericUpDown and must stay within its Minimum and Maximum;
''' assigning dblAktWert to Value outside that range makes the base control throw
''' ArgumentOutOfRangeException.
''' </summary>
<ToolboxBitmap(GetType(J_NumericBox), "J_NumericUpDown.bmp"), AttributeUsage(AttributeTargets.All)> Public Class J_NumericUpDown
    Inherits NumericUpDown
    Implements J_Objekt
    ''' <summary>
    ''' Each of these four flags is True by default. Speichern gates saving, loading and the setup
    ''' comparison. Merken gates the snapshot, the restore and its comparison. SetzeStandard gates
    ''' the reset. Uebersetzen is only stored and returned in this class.
    ''' </summary>
    Private blnSpeichern As Boolean = True
    Private blnMerken As Boolean = True
    Private blnUebersetzen As Boolean = True
    Private blnStandardSetzen As Boolean = True
    Private blnPruefeMinimum As Boolean = False
    Private blnPruefeMaximum As Boolean = False
    Private blnMinimumIstGesetzt As Boolean = False
    Private blnMaximumIstGesetzt As Boolean = False
    Private blnStandardIstGesetzt As Boolean = False
    Private blnAktWertIstGesetzt As Boolean = False
    ''' <summary>
    ''' dblStandardWert is the reset target and the fallback text when loading. dblMerker is the
    ''' snapshot from MerkeAktuelleWerte. dblAktWert is the current value that every pass reads.
    ''' dblAltWert holds the pre-load value during LadeEinstellungen.
    ''' </summary>
    Private dblStandardWert As Double = 0
    Private dblMerker As Double = 0
    Private dblAktWert As Double = 0
    Private dblAltWert As Double = 0
    Private dblMinimum As Double = 0
    Private dblMaximum As Double = 0
    Private intAltWert As Integer = 0
    Private intAktWert As Integer = 0
    ''' <summary>
    ''' Display format with two decimals, e.g. 3.456 shows as "3.46"; the decimal separator follows
    ''' the current culture.
    ''' </summary>
    Private strFormat As String = "0.00"
    Public Event VorSpeichereKomponente As J_Objekt.VorSpeichereKomponenteEventHandler Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente As J_Objekt.VorLadeKomponenteEventHandler Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente As J_Objekt.NachLadeKomponenteEventHandler Implements J_Objekt.NachLadeKomponente

    ' Diese Ereignisse betreffen nur NumericUpDown spezifische Features
    Public Event DoubleWertHatSichGeaendert(ByVal sender As Object)
    Public Event IntegerWertHatSichGeaendert(ByVal sender As Object)
    ' Neue Zahl eingegeben oder Pfeil gedrückt

    ' Konstruktor
    '-------------
    Public Sub New()
        MyBase.New()
        ' Initialisierungen
        Text = dblAktWert.ToString(strFormat)
        TextAlign = HorizontalAlignment.Right
    End Sub

    ' Eingestellten Wert übernehmen
    '-------------------------------
    Protected Sub MyValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ValueChanged
        ' Runs for arrow clicks and typed input as well as for code that sets Value; the Decimal
        ' Value is compared as a Double.
        If dblAktWert <> Value Then
            dblAktWert = Value
            RaiseEvent DoubleWertHatSichGeaendert(Me)
        End If
    End Sub

    ' Text-Eigenschaft ausblenden
    '-----------------------------
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Text() As String
        Get
            Return MyBase.Text
        End Get

        Set(ByVal Value As String)
            Try
                ' The incoming text is ignored and the text is always rebuilt from dblAktWert,
                ' e.g. 2.5 gives "2.50"; exceptions go to Fehler_ausgeben instead of leaving the
                ' setter.
                MyBase.Text = dblAktWert.ToString(strFormat)
            Catch Ex As Exception
                Fehler_ausgeben(Ex)
            End Try
        End Set
    End Property

    ' Uebersetzen-Eigenschaft
    '-------------------------
    <Category("Jaeger"), _
    Description("Gibt an ob diese Komponente beim Uebersetzten einbezogen wird."), _
    DefaultValue(True)> _
    Public Property Uebersetzen() As Boolean
        Get
            Return blnUebersetzen
        End Get
        Set(ByVal Value As Boolean)
            blnUebersetzen = Value
        End Set
    End Property

    ' Speichern-Eigenschaft (für Save / Load Sett)
    '----------------------------------------------
    <Category("Jaeger"), DefaultValue(True), _
    Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird.")> _
    Public Property Speichern() As Boolean
        Get
            Return blnSpeichern
        End Get
        Set(ByVal Value As Boolean)
            blnSpeichern = Value
        End Set
    End Property

    ' SetzeStandard-Eigenschaft (für Rücksetzen)
    '--------------------------------------------
    <Category("Jaeger"), DefaultValue(True), _
    Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird.")> _
    Public Property SetzeStandard() As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(ByVal Value As Boolean)
            blnStandardSetzen = Value
        End Set
    End Property

    ' Merken-Eigenschaft
    '-------------------
    <Category("Jaeger"), DefaultValue(True), _
    Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird.")> _
    Public Property Merken() As Boolean
        Get
            Return blnMerken
        End Get
        Set(ByVal Value As Boolean)
            blnMerken = Value
        End Set
    End Property

    ' StandardWert-Eigenschaft
    '-------------------------
    <Category("Jaeger"), _
    Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist."), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property StandardWert() As Double
        Get
            Return dblStandardWert
        End Get
        Set(ByVal Value As Double)
            ' Rounds through the display format: 1.236 becomes the text "1.24" and then 1.24, so
            ' the default has no more decimals than are shown; ToString and CDbl both use the
            ' current culture, so the separator survives the round trip.
            dblStandardWert = CDbl(Value.ToString(strFormat))
            blnStandardIstGesetzt = True
        End Set
    End Property


    ' DoubleWert-Eigenschaft
    '-----------------------
    <Category("Jaeger"), _
    Description("Aktueller Doublewert."), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property DoubleWert() As Double
        Get
            Return dblAktWert
        End Get

        Set(ByVal Value As Double)
            If dblAktWert <> Value Then
                dblAktWert = Value
                RaiseEvent DoubleWertHatSichGeaendert(Me)
            End If
            ' Value is written even when dblAktWert did not change, which keeps the spin box in
            ' step; a number outside Minimum..Maximum is rejected at this point by NumericUpDown.
            Me.Value = dblAktWert
            blnAktWertIstGesetzt = True
        End Set
    End Property

    ' Programminterne Methode zum Sichern der aktuellen Werte
    '---------------------------------------------------------
    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        If blnMerken Then
            ' This snapshot is what SetzeGemerkteWerte restores and EinstellungWurdeGeaendert
            ' compares against; Value is re-synced with dblAktWert at the same time.
            dblMerker = dblAktWert
            Value = dblAktWert
        End If
    End Sub


    ' Programminterne Methode für Rücksetzen
    '----------------------------------------
    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        If blnMerken Then
            ' Example: current 3 and snapshot 5 give dblAktWert 5, one DoubleWertHatSichGeaendert,
            ' then Value 5; if both are already 5, only Value is rewritten.
            If dblAktWert <> dblMerker Then
                dblAktWert = dblMerker
                RaiseEvent DoubleWertHatSichGeaendert(Me)
            End If
            Value = dblAktWert
        End If
    End Sub

    ' Programminterne Methode zum Setzen von Standardwerten
    '-------------------------------------------------------
    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        If blnStandardSetzen Then
            ' Same pattern as restoring, with dblStandardWert as the source; nothing happens when
            ' SetzeStandard is False.
            If dblAktWert <> dblStandardWert Then
                dblAktWert = dblStandardWert
                RaiseEvent DoubleWertHatSichGeaendert(Me)
            End If
            Value = dblAktWert
        End If
    End Sub

    ' Programminterne Methode zum Speichern von Einstellungen
    '---------------------------------------------------------
    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        Dim pE As New System.ComponentModel.CancelEventArgs
        ' A VorSpeichereKomponente handler can set Cancel to keep this value out of the store.
        If blnSpeichern Then
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, pE)
            If Not pE.Cancel Then
                ' Written with plain ToString rather than strFormat, so full precision is kept:
                ' 1.2345 is stored as "1.2345", not "1.23".
                Verwaltung.FuegeWertAnInt(dblAktWert.ToString, "")
            End If
        End If
    End Sub

    ' Programminterne Methode zum Laden von Einstellungen
    '-----------------------------------------------------
    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        Dim pE As New System.ComponentModel.CancelEventArgs
        If blnSpeichern Then
            ' A VorLadeKomponente handler can set Cancel to skip reading.
            RaiseEvent VorLadeKomponente(Me, Verwaltung, pE)
            If Not pE.Cancel Then
                dblAltWert = dblAktWert
                ' The default's text is passed as the fallback; the code then treats whatever
                ' dblAktWert holds as the loaded value and pushes it into Value.
                Verwaltung.LeseWertAusInt(dblAktWert, dblStandardWert.ToString, "")
                Value = dblAktWert
                ' dblAltWert holds the value before this load, so loading the shown value raises
                ' no event.
                If dblAktWert <> dblAltWert Then
                    dblAltWert = dblAktWert
                    RaiseEvent DoubleWertHatSichGeaendert(Me)
                End If
            End If
            ' Raised after a cancelled load as well, whenever Speichern is True.
            RaiseEvent NachLadeKomponente(Me, Verwaltung)
        End If
    End Sub

    ' Programminterne Methode zur Prüfung, ob Einstellung gegenüber gemerkten Einstellungen abweicht
    '-------------------------------------------------------------------------------------------------
    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        ' The result stays False, the function's default, when Merken is off or the value matches
        ' the snapshot.
        If blnMerken Then
            If dblAktWert <> dblMerker Then
                EinstellungWurdeGeaendert = True
            End If
        End If
    End Function

    ' Programminterne Methode zur Prüfung, ob Einstellung gegenüber Setupdatei abweicht
    '-----------------------------------------------------------------------------------
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        Dim dblWert As Double
        If blnSpeichern Then
            ' Reads into a local variable, so the check leaves dblAktWert and the control
            ' untouched; the result is False when Speichern is off.
            Verwaltung.LeseWertAusInt(dblWert, dblStandardWert.ToString, "")
            If dblAktWert <> dblWert Then
                SetupWurdeGeaendert = True
            Else
            End If
        Else
        End If
    End Function
End Class
