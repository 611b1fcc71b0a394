' Provides a right-aligned numeric text box that holds a Double value, an Integer copy of it, a
' default value and optional minimum and maximum limits. It shows the value in a display format,
' or in hexadecimal with a prefix and suffix. Property setters, pressing Enter, validation and
' visibility changes all lead into darstellenZahl. That method parses or renders the text,
' resolves crossed limits and clamps the current and default values with message boxes. It then
' refreshes the Integer copy and raises the change events. The J_Objekt members snapshot, restore,
' reset, save and load the Double value, each gated by its Merken, SetzeStandard or Speichern
' flag, and handlers of the Vor events can cancel a save or load.
Imports System.ComponentModel


<AttributeUsage(AttributeTargets.All), _
ToolboxBitmapAttribute(GetType(J_NumericBox), "J_NumericBox.bmp")> _
Public Class J_NumericBox
    Inherits System.Windows.Forms.TextBox
    Implements J_Objekt

    ''' <summary>
    ''' Field initializers run right after MyBase.New(), so this branch sees HexDarstellung False
    ''' and format 0.00. The box therefore starts out showing 0.00, using the current culture's
    ''' decimal separator.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If blnHexDarstellung = True Then
            MyBase.Text = intstrHexPraefix & Dec2Hex(dblAktWert) & intstrHexSuffix
        Else
            MyBase.Text = intstrHexPraefix & dblAktWert.ToString(intstrFormat) & intstrHexSuffix
        End If
        Me.TextAlign = Windows.Forms.HorizontalAlignment.Right
    End Sub
    ''' <summary>
    ''' Flags read by the J_Objekt members. Speichern gates saving, loading and SetupWurdeGeaendert.
    ''' Merken gates the snapshot, the restore and change detection. StandardSetzen gates resetting
    ''' to the default. Uebersetzen is only stored and returned in this class.
    ''' </summary>
    Dim blnSpeichern As Boolean = True
    Dim blnMerken As Boolean = True
    Dim blnUebersetzen As Boolean = True
    Dim blnStandardSetzen As Boolean = True

    Dim blnPruefeMinimum As Boolean = False '## Merker für den Status der Grenzwertverletzungsüberprüfung
    Dim blnPruefeMaximum As Boolean = False
    ''' <summary>
    ''' Each IstGesetzt flag turns True the first time the matching DoubleWert, Minimum, Maximum or
    ''' StandardWert setter runs, and nothing here sets it back. Clamping in darstellenZahl needs
    ''' both the value's flag and the limit's flag, so a limit never assigned through its property
    ''' clamps nothing.
    ''' </summary>
    Dim blnMinimumIstGesetzt As Boolean = False
    Dim blnMaximumIstGesetzt As Boolean = False
    Dim blnStandardIstGesetzt As Boolean = False
    Dim blnAktWertIstGesetzt As Boolean = False

    Dim blnHexDarstellung As Boolean = False ''gibt an ob der Wert Hexadezimal abgespeichert angezeigt werden soll
    Dim strHexPraefix As String = ""
    Dim strHexSuffix As String = ""
    ''' <summary>
    ''' Internal prefix and suffix used in every rendered text. They equal strHexPraefix and
    ''' strHexSuffix while HexDarstellung is on and are empty otherwise, so the decimal display
    ''' carries no prefix or suffix.
    ''' </summary>
    Dim intstrHexPraefix As String = ""
    Dim intstrHexSuffix As String = ""
    Dim dblStandardWert As Double = 0
    ''' <summary>
    ''' dblMerker holds the snapshot taken by MerkeAktuelleWerte. dblAltWert and intAltWert hold the
    ''' last values reported through the change events, so darstellenZahl raises those events only
    ''' on a real change.
    ''' </summary>
    Dim dblMerker As Double = 0
    Dim dblAktWert As Double = 0
    Dim dblAltWert As Double = 0
    Dim dblMinimum As Double = 0
    Dim dblMaximum As Double = 0
    Dim intAltWert As Integer = 0
    Dim intAktWert As Integer = 0
    Dim strFormat As String = "0.00"
    Dim intstrFormat As String = "0.00" '#### intern verwendeter Format-String, abhängig von der Hex-Darstellung

    Dim blnEnglisch As Boolean = False 'gibt an ob die Texte der Messageboxes in Englisch oder Deutsch sein sollen.

    ''' <summary>
    ''' German message fragments, overwritten with English ones in darstellenZahl when the parent
    ''' J_Form has Englisch set. Fragments ending in "(" and starting with ")" are joined around a
    ''' limit value. For example, minimum 2 with format 0.00 in decimal mode reads "Der Wert ist
    ''' kleiner als das Minimum (2.00) . Der Wert wird korrigiert.", with the culture's decimal
    ''' separator.
    ''' </summary>
    Dim strGrenzwertverletzung As String = "Grenzwertverletzung"
    Dim strDerEingegebeneTextEntsprichtKeinemGültigenZahlenformat As String = "Der eingegebene Text entspricht keinem gültigen Zahlenformat."
    Dim strDerWertIstKleinerAlsDasMinimum As String = "Der Wert ist kleiner als das Minimum ("
    Dim strDerWertIstGrößerAlsDasMaximum As String = "Der Wert ist größer als das Maximum ("
    Dim strDerStandardwertIstKleinerAlsDasMinimum As String = "Der Standardwert ist kleiner als das Minimum ("
    Dim strDerStandardwertIstGrößerAlsDasMaximum As String = "Der Standardwert ist größer als das Maximum ("
    Dim strDerWertWirdKorrigiert As String = ") . Der Wert wird korrigiert."
    Dim strDasMinimum As String = "Das Minimum ("
    Dim strIstGrößerAlsDasMaximum As String = ") ist größer als das Maximum ("
    Dim strEingabefehler As String = "Eingabefehler"
    Dim strDieGrenzenWerdenNichtGeändert As String = ") . Die Grenzen werden nicht geändert."

    ''' <summary>
    ''' AnwenderFehleingabe is raised each time a DoubleParser call in darstellenZahl returns True.
    ''' The two HatSichGeaendert events fire at the end of darstellenZahl, and only when the Double
    ''' or Integer value differs from the one last reported.
    ''' </summary>
    Public Event AnwenderFehleingabe(ByVal sender As Object)
    Public Event VorSpeichereKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As System.ComponentModel.CancelEventArgs) Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As System.ComponentModel.CancelEventArgs) Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.NachLadeKomponente
    Public Event DoubleWertHatSichGeaendert(ByVal sender As Object)
    Public Event IntegerWertHatSichGeaendert(ByVal sender As Object)

    '#####################################################################################################
    '### TEXT als Standardeigenschaft ausgeblendet ######################################################
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Wert As String)
            ' The assigned string is not used; the text is rebuilt from dblAktWert, in hexadecimal
            ' through Dec2Hex when HexDarstellung is on. Every Me.Text assignment in this class
            ' lands here, so typed text reaches dblAktWert only through the parsing in
            ' darstellenZahl.
            Try
                If blnHexDarstellung = True Then
                    MyBase.Text = intstrHexPraefix & Dec2Hex(dblAktWert) & intstrHexSuffix
                Else
                    MyBase.Text = intstrHexPraefix & dblAktWert.ToString(intstrFormat) & intstrHexSuffix
                End If
            Catch excError As Exception
                Fehler_ausgeben(excError)
            End Try

        End Set
    End Property

    ''' <summary>
    ''' Gibt an ob diese Komponente beim Uebersetzten einbezogen wird.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Gibt an ob diese Komponente beim Uebersetzten einbezogen wird."), _
    DefaultValue(True)> _
    Public Property Uebersetzen() As Boolean
        Get
            Return blnUebersetzen
        End Get
        Set(ByVal Wert As Boolean)
            blnUebersetzen = Wert
        End Set
    End Property

    ''' <summary>
    ''' Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird."), _
    DefaultValue(True)> _
    Public Property Speichern() As Boolean
        Get
            Return blnSpeichern
        End Get
        Set(ByVal Wert As Boolean)
            blnSpeichern = Wert
        End Set
    End Property

    ''' <summary>
    ''' Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird."), _
    DefaultValue(True)> _
    Public Property SetzeStandard() As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(ByVal Wert As Boolean)
            blnStandardSetzen = Wert
        End Set
    End Property

    ''' <summary>
    ''' Gibt an ob der Eingabewert auf die Minimumgrenze geprüft werden soll.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Gibt an ob der Eingabewert auf die Minimumgrenze geprüft werden soll."), _
    DefaultValue(False), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property PruefeMinimum() As Boolean
        Get
            Return blnPruefeMinimum
        End Get
        Set(ByVal Wert As Boolean)
            ' Switching a check on or off re-runs darstellenZahl at once. A value already outside
            ' the limit is then clamped immediately, provided the matching IstGesetzt flags are
            ' set.
            blnPruefeMinimum = Wert
            darstellenZahl(enmupdateAusloeser.DoubleWert)
        End Set
    End Property

    ''' <summary>
    ''' Gibt an ob der Eingabewert auf die Maximumgrenze geprüft werden soll.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Gibt an ob der Eingabewert auf die Maximumgrenze geprüft werden soll."), _
    DefaultValue(False), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property PruefeMaximum() As Boolean
        Get
            Return blnPruefeMaximum
        End Get
        Set(ByVal Wert As Boolean)
            blnPruefeMaximum = Wert
            darstellenZahl(enmupdateAusloeser.DoubleWert)
        End Set
    End Property

    ''' <summary>
    ''' Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird."), _
    DefaultValue(True)> _
    Public Property Merken() As Boolean
        Get
            Return blnMerken
        End Get
        Set(ByVal Wert As Boolean)
            blnMerken = Wert
        End Set
    End Property

    ''' <summary>
    ''' Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist."), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property StandardWert() As Double
        Get
            Return dblStandardWert
        End Get
        Set(ByVal Wert As Double)
            ' In this setter dblStandardWert is written only through DoubleParser, with hex
            ' parsing off. DoubleParser receives Wert as formatted with intstrFormat, so with
            ' format 0.00 an input of 1.234 reaches it as text rounded to two decimals. The
            ' following darstellenZahl call then clamps the default to the enabled limits.
            DoubleParser(Wert.ToString(intstrFormat), dblStandardWert, intstrHexPraefix, intstrHexSuffix, False)
            blnStandardIstGesetzt = True
            darstellenZahl(enmupdateAusloeser.DoubleWert)
        End Set
    End Property

    ''' <summary>
    ''' Wenn die Überprüfung des Minimalwerts aktiviert ist, ist dies die Untergrenze der zulässigen Eingabe.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Wenn die Überprüfung des Minimalwerts aktiviert ist, ist dies die Untergrenze der zulässigen Eingabe."), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property Minimum() As Double
        Get
            Return dblMinimum
        End Get
        Set(ByVal Wert As Double)
            ' Same path as StandardWert: the limit goes through the display format before
            ' DoubleParser receives it. Setting it marks it as set, so the clamping can start
            ' using it.
            DoubleParser(Wert.ToString(intstrFormat), dblMinimum, intstrHexPraefix, intstrHexSuffix, False)
            blnMinimumIstGesetzt = True
            darstellenZahl(enmupdateAusloeser.DoubleWert)
        End Set
    End Property

    ''' <summary>
    ''' Wenn die Überprüfung des Maximalwerts aktiviert ist, ist dies die Obergrenze der zulässigen Eingabe.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Wenn die Überprüfung des Maximalwerts aktiviert ist, ist dies die Obergrenze der zulässigen Eingabe."), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property Maximum() As Double
        Get
            Return dblMaximum
        End Get
        Set(ByVal Wert As Double)
            DoubleParser(Wert.ToString(intstrFormat), dblMaximum, intstrHexPraefix, intstrHexSuffix, False)
            blnMaximumIstGesetzt = True
            darstellenZahl(enmupdateAusloeser.DoubleWert)
        End Set
    End Property

    ''' <summary>
    ''' Aktueller Doublewert.
    ''' </summary>
    ''' <value>0</value>
    <Category("Jaeger"), _
    Description("Aktueller Doublewert."), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property DoubleWert() As Double
        Get
            Return dblAktWert
        End Get
        Set(ByVal Wert As Double)
            ' Only this setter marks the current value as set, which the clamping needs.
            ' IntegerWert, typed text and loading change dblAktWert without setting that flag.
            dblAktWert = Wert
            blnAktWertIstGesetzt = True
            darstellenZahl(enmupdateAusloeser.DoubleWert)
        End Set
    End Property

    ''' <summary>
    ''' Aktueller Integerwert.
    ''' </summary>
    <Description("Aktueller Integerwert."), _
    Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    DefaultValueAttribute(0)> _
    Public Property IntegerWert() As Integer
        Get
            Return intAktWert
        End Get
        Set(ByVal Wert As Integer)
            ' darstellenZahl copies the Integer into dblAktWert and then derives intAktWert back
            ' from it, so the two values stay in step.
            intAktWert = Wert
            darstellenZahl(enmupdateAusloeser.IntegerWert)
        End Set
    End Property

    ''' <summary>
    ''' Legt das Format fest, in dem der Zahlenwert angezeigt werden soll.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Legt das Format fest, in dem der Zahlenwert angezeigt werden soll."), _
    DefaultValue("0.00"), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property Format() As String
        Get
            Return strFormat
        End Get
        Set(ByVal Wert As String)
            Dim dblTemp As Double
            ' In hex mode the user's format is kept in strFormat, but intstrFormat becomes 0.
            ' Decimal renderings and the rounding of the four values in darstellenZahl therefore
            ' work on whole numbers.
            If Me.HexDarstellung = True Then
                intstrFormat = "0" '######
                Me.Text = intstrHexPraefix & Dec2Hex(dblAktWert) & intstrHexSuffix
                darstellenZahl(enmupdateAusloeser.Format)
                strFormat = Wert
            Else
                Try
                    ' The new format is tested by formatting the current value with it and handing
                    ' the result to DoubleParser. Both format fields are replaced only if no
                    ' exception is thrown; otherwise the old format stays and a message is shown.
                    DoubleParser(dblAktWert.ToString(Wert), dblTemp, "", "", False)
                    strFormat = Wert
                    intstrFormat = Wert '######
                    darstellenZahl(enmupdateAusloeser.Format)
                Catch excError As Exception
                    MsgBox("Das ist keine gültige Formatangabe.", , strEingabefehler)
                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' Legt das Format fest, ob der Wert dezimal oder hexadezimal angezeigt werden soll.
    ''' </summary>
    ''' <value>False</value>
    <Category("Jaeger"), _
    Description("Legt das Format fest, ob der Wert dezimal oder hexadezimal angezeigt werden soll."), _
    DefaultValue(False), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property HexDarstellung() As Boolean
        Get
            Return blnHexDarstellung
        End Get
        Set(ByVal Wert As Boolean)
            blnHexDarstellung = Wert
            ' The Format setter keeps the user's format and uses "0" internally in hex mode, or
            ' the user's format again when hex mode is switched off.
            Me.Format = strFormat
            ' Assigning prefix and suffix to themselves re-runs their setters. Those setters copy
            ' the values into the internal fields in hex mode, or clear the internal fields when
            ' hex mode is off.
            HexPraefix = HexPraefix
            HexSuffix = HexSuffix
            darstellenZahl(enmupdateAusloeser.DoubleWert)
        End Set
    End Property

    ''' <summary>
    ''' Legt den Praefix für die Hexadezimaldarstellung fest.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Legt den Praefix für die Hexadezimaldarstellung fest."), _
    DefaultValue(""), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property HexPraefix() As String
        Get
            Return strHexPraefix
        End Get
        Set(ByVal Wert As String)
            ' The visible prefix always stays in strHexPraefix, so it survives switching hex mode
            ' off and on again. Only the internal copy used for rendering follows the mode.
            If Me.HexDarstellung = True Then
                strHexPraefix = Wert
                intstrHexPraefix = Wert
            Else
                strHexPraefix = Wert
                intstrHexPraefix = ""
            End If
            darstellenZahl(enmupdateAusloeser.DoubleWert)
        End Set
    End Property

    ''' <summary>
    ''' Legt den Suffix für die Hexadezimaldarstellung fest.
    ''' </summary>
    <Category("Jaeger"), _
    Description("Legt den Suffix für die Hexadezimaldarstellung fest."), _
    DefaultValue(""), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property HexSuffix() As String
        Get
            Return strHexSuffix
        End Get
        Set(ByVal Wert As String)
            If Me.HexDarstellung = True Then
                strHexSuffix = Wert
                intstrHexSuffix = Wert
            Else
                strHexSuffix = Wert
                intstrHexSuffix = ""
            End If
            darstellenZahl(enmupdateAusloeser.DoubleWert)
        End Set
    End Property

    ''' <summary>
    ''' Snapshot used by SetzeGemerkteWerte and EinstellungWurdeGeaendert; only the Double value is
    ''' kept.
    ''' </summary>
    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        If blnMerken = True Then dblMerker = dblAktWert
    End Sub

    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        ' Both statements after Then belong to the single-line If, so nothing is redisplayed when
        ' Merken is off. The restored value still passes through the limit checks.
        If blnMerken = True Then dblAktWert = dblMerker : darstellenZahl(enmupdateAusloeser.DoubleWert)
    End Sub

    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        ' Resets to dblStandardWert, which darstellenZahl keeps inside the enabled limits. As with
        ' the restore, the redisplay runs only when SetzeStandard is on.
        If blnStandardSetzen = True Then dblAktWert = dblStandardWert : darstellenZahl(enmupdateAusloeser.DoubleWert)
    End Sub

    ''' <summary>
    ''' Handlers of VorSpeichereKomponente may set Cancel to skip the write. The value is stored
    ''' with the plain ToString of the Double, so it is not rounded to the display format and is
    ''' never hexadecimal.
    ''' </summary>
    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        Dim arg As New System.ComponentModel.CancelEventArgs
        If blnSpeichern = True Then
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, arg)
            If arg.Cancel = False Then
                Verwaltung.FuegeWertAnInt(dblAktWert.ToString, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loading uses the Speichern flag too, so saving and loading are switched together. The
    ''' default value's text is handed to LeseWertAusInt along with dblAktWert. After reading,
    ''' darstellenZahl redisplays and clamps the value, and NachLadeKomponente is raised even when a
    ''' handler cancelled the load.
    ''' </summary>
    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        Dim arg As New System.ComponentModel.CancelEventArgs
        If blnSpeichern = True Then
            RaiseEvent VorLadeKomponente(Me, Verwaltung, arg)
            If arg.Cancel = False Then
                Verwaltung.LeseWertAusInt(dblAktWert, dblStandardWert.ToString, "")
                darstellenZahl(enmupdateAusloeser.DoubleWert)
            End If
            RaiseEvent NachLadeKomponente(Me, Verwaltung)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when Merken is on and the value differs from the snapshot. Every other
    ''' path falls off the end and so returns the Boolean default, False.
    ''' </summary>
    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        If blnMerken = True Then
            If Not dblAktWert = dblMerker Then
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads the stored value into a temporary, passing the default value's text as well, and
    ''' compares it to dblAktWert. Returns True only when Speichern is on and the two differ;
    ''' otherwise the implicit return gives False.
    ''' </summary>
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        If blnSpeichern = True Then
            Dim dblTemp As Double
            Verwaltung.LeseWertAusInt(dblTemp, dblStandardWert.ToString, "")
            If Not dblAktWert = dblTemp Then
                Return True
            End If
        Else
        End If
    End Function

    ''' <summary>
    ''' Typed text is parsed and checked when focus leaves, but only if no Validating handler
    ''' cancelled.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
        If e.Cancel = False Then
            darstellenZahl(enmupdateAusloeser.Text)
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the typed text the same way as leaving the box, without moving focus.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.Enter Then
            darstellenZahl(enmupdateAusloeser.Text)
        End If
    End Sub

    Private Enum enmupdateAusloeser
        IntegerWert
        DoubleWert
        Format
        Text
        Setzen
    End Enum
    ''' <summary>
    ''' Central update behind every change. It loads the message language, then brings dblAktWert in
    ''' line according to the trigger. After that it resolves crossed limits, clamps the current and
    ''' default values, refreshes intAktWert, rewrites the text where needed and raises the change
    ''' events. The Setzen trigger has no case of its own and only runs the shared steps.
    ''' </summary>
    Private Sub darstellenZahl(ByVal ausloeser As enmupdateAusloeser)
        Dim blnTempKorrigiert As Boolean = False
        '### Englischen Text laden in Abhängigkeit der Einstellung für Englisch in der Eltern-Form
        If Not Me.FindForm Is Nothing Then
            ' The language is taken from the parent form on each call. Once English is set, the
            ' German texts are overwritten and no branch here restores them.
            If TypeOf Me.FindForm Is J_Form Then
                blnEnglisch = CType(Me.FindForm, J_Form).Englisch 'Umwandlaung muss aufgrund des Polymorphismus (anders geht es nicht)
                If blnEnglisch = True Then
                    strGrenzwertverletzung = "Range error"
                    strDerEingegebeneTextEntsprichtKeinemGültigenZahlenformat = "The entered text does not equals to a valid data format."
                    strDerWertIstKleinerAlsDasMinimum = "The value is smaler than the minimum ("
                    strDerWertIstGrößerAlsDasMaximum = "The value is bigger than the maximum ("
                    strDerStandardwertIstKleinerAlsDasMinimum = "The default value is smaler than the minimum ("
                    strDerStandardwertIstGrößerAlsDasMaximum = "The default value is bigger than the maximum ("
                    strDerWertWirdKorrigiert = ") . The value will be corrected."
                    strDasMinimum = "The minimum ("
                    strIstGrößerAlsDasMaximum = ") is bigger than the maximum ("
                    strEingabefehler = "Input data error"
                    strDieGrenzenWerdenNichtGeändert = ") . The limits will not be changed."
                End If
            End If
        End If
        Select Case ausloeser
            Case enmupdateAusloeser.IntegerWert
                ' The Integer becomes the Double value; intAktWert is recomputed from it further
                ' down.
                dblAktWert = CDbl(intAktWert)
                Me.Text = intstrHexPraefix & dblAktWert.ToString(intstrFormat) & intstrHexSuffix
            Case enmupdateAusloeser.DoubleWert
                ' The value is rendered, and the shown text is handed to DoubleParser with
                ' dblAktWert as its target. The value thus goes through the precision the display
                ' format shows, e.g. 1.234 with format 0.00 goes in as the text 1.23.
                Me.Text = intstrHexPraefix & dblAktWert.ToString(intstrFormat) & intstrHexSuffix
                If DoubleParser(Me.Text, dblAktWert, intstrHexPraefix, intstrHexSuffix, blnHexDarstellung) = True Then
                    RaiseEvent AnwenderFehleingabe(Me)
                End If
            Case enmupdateAusloeser.Text
                Try
                    ' Parses the user's text into dblAktWert, taking the prefix, suffix and hex
                    ' mode into account. An exception from the parse lands in the Catch below.
                    If DoubleParser(Me.Text, dblAktWert, intstrHexPraefix, intstrHexSuffix, blnHexDarstellung) = True Then
                        RaiseEvent AnwenderFehleingabe(Me)
                    End If

                    '### Zurückschreiben, um gerundeten Eingabeteil zu sehen
                    If blnHexDarstellung = True Then
                        ' Hex mode shows the parsed value again at once. Decimal mode hands the
                        ' formatted value to DoubleParser a second time, so the stored value
                        ' follows the displayed rounding.
                        Me.Text = intstrHexPraefix & Dec2Hex(dblAktWert) & intstrHexSuffix
                    Else
                        If DoubleParser(dblAktWert.ToString(intstrFormat), dblAktWert, intstrHexPraefix, intstrHexSuffix, blnHexDarstellung) = True Then
                            RaiseEvent AnwenderFehleingabe(Me)
                        End If
                    End If
                Catch excError As Exception
                    ' Marking the entry as corrected makes the end of this method rewrite the text
                    ' from dblAktWert, focus the box and select everything, so the user can type
                    ' the number again.
                    MsgBox(strDerEingegebeneTextEntsprichtKeinemGültigenZahlenformat, , strGrenzwertverletzung)
                    blnTempKorrigiert = True
                End Try
            Case enmupdateAusloeser.Format '## Hier wird der standardwert initialisiert
                ' Runs after a format change. The default, current, minimum and maximum values are
                ' each formatted with the new intstrFormat and handed back to DoubleParser with
                ' hex parsing off, so all four follow the new precision. In hex mode intstrFormat
                ' is 0, which reduces them to whole numbers.
                Me.Text = intstrHexPraefix & dblAktWert.ToString(intstrFormat) & intstrHexSuffix
                If DoubleParser(dblStandardWert.ToString(intstrFormat), dblStandardWert, intstrHexPraefix, intstrHexSuffix, False) = True Then
                    RaiseEvent AnwenderFehleingabe(Me)
                End If
                If DoubleParser(dblAktWert.ToString(intstrFormat), dblAktWert, intstrHexPraefix, intstrHexSuffix, False) = True Then
                    RaiseEvent AnwenderFehleingabe(Me)
                End If
                If DoubleParser(dblMinimum.ToString(intstrFormat), dblMinimum, intstrHexPraefix, intstrHexSuffix, False) = True Then
                    RaiseEvent AnwenderFehleingabe(Me)
                End If
                If DoubleParser(dblMaximum.ToString(intstrFormat), dblMaximum, intstrHexPraefix, intstrHexSuffix, False) = True Then
                    RaiseEvent AnwenderFehleingabe(Me)
                End If
        End Select

        ' Crossed limits are resolved only when both checks are on; the IstGesetzt flags play no
        ' part in this step.
        If dblMinimum > dblMaximum And blnPruefeMinimum = True And blnPruefeMaximum = True Then
            ' Message boxes in this method appear only when the box has a top-level control or is
            ' in design mode. The correction that follows happens either way.
            If Not Me.TopLevelControl Is Nothing Or Me.DesignMode = True Then
                If blnHexDarstellung = True Then
                    MsgBox(strDasMinimum & intstrHexPraefix & Dec2Hex(dblMinimum) & intstrHexSuffix & _
                           strIstGrößerAlsDasMaximum & intstrHexPraefix & Dec2Hex(dblMaximum) & intstrHexSuffix & strDerWertWirdKorrigiert, , _
                           strGrenzwertverletzung)
                Else
                    MsgBox(strDasMinimum & intstrHexPraefix & dblMinimum.ToString(intstrFormat) & _
                           strIstGrößerAlsDasMaximum & dblMaximum.ToString(intstrFormat) & intstrHexSuffix & strDerWertWirdKorrigiert, , _
                           strGrenzwertverletzung)
                End If
            End If
            ' Crossed limits are resolved by pulling one limit to zero. Minimum 5 and Maximum 3
            ' become 0..3, and Minimum -2 and Maximum -5 become -2..0. Minimum 5 and Maximum -3
            ' stay crossed after that, so both become 0.
            If dblMinimum < 0 Then dblMaximum = 0 _
            Else If dblMaximum > 0 Then dblMinimum = 0
            If dblMinimum > dblMaximum Then dblMinimum = 0 : dblMaximum = 0
        End If
        '########## Checken des aktuellen Wertes
        If blnPruefeMinimum = True And dblAktWert < dblMinimum And blnAktWertIstGesetzt = True And blnMinimumIstGesetzt = True Then
            If Not Me.TopLevelControl Is Nothing Or Me.DesignMode = True Then
                If blnHexDarstellung = True Then
                    MsgBox(strDerWertIstKleinerAlsDasMinimum & intstrHexPraefix & Dec2Hex(dblMinimum) & intstrHexSuffix & strDerWertWirdKorrigiert, , _
                           strGrenzwertverletzung)
                Else
                    MsgBox(strDerWertIstKleinerAlsDasMinimum & intstrHexPraefix & dblMinimum.ToString(intstrFormat) & intstrHexSuffix & strDerWertWirdKorrigiert, , _
                           strGrenzwertverletzung)
                End If
            End If
            ' Example: Minimum 10 and a current value of 7 give 10 here. blnTempKorrigiert makes
            ' the end of the method rewrite, focus and select the text.
            dblAktWert = dblMinimum
            blnTempKorrigiert = True
        End If

        If blnPruefeMaximum = True And dblAktWert > dblMaximum And blnAktWertIstGesetzt = True And blnMaximumIstGesetzt = True Then
            If Not Me.TopLevelControl Is Nothing Or Me.DesignMode = True Then
                If blnHexDarstellung = True Then
                    MsgBox(strDerWertIstGrößerAlsDasMaximum & intstrHexPraefix & Dec2Hex(dblMaximum) & intstrHexSuffix & strDerWertWirdKorrigiert, , _
                           strGrenzwertverletzung)
                Else
                    MsgBox(strDerWertIstGrößerAlsDasMaximum & intstrHexPraefix & dblMaximum.ToString(intstrFormat) & intstrHexSuffix & strDerWertWirdKorrigiert, , _
                           strGrenzwertverletzung)
                End If
            End If
            ' Mirrors the minimum side: with Maximum 100, a value of 120 becomes 100.
            dblAktWert = dblMaximum
            blnTempKorrigiert = True
        End If
        '################ checken des STANDARD-Wertes
        If blnPruefeMinimum = True And dblStandardWert < dblMinimum And blnStandardIstGesetzt = True And blnMinimumIstGesetzt = True Then
            ' The default value is clamped the same way, so later resets and loads fall back to a
            ' value inside limits that are both enabled and set.
            If Not Me.TopLevelControl Is Nothing Or Me.DesignMode = True Then
                If blnHexDarstellung = True Then
                    MsgBox(strDerStandardwertIstKleinerAlsDasMinimum & intstrHexPraefix & Dec2Hex(dblMinimum) & intstrHexSuffix & strDerWertWirdKorrigiert, , _
                           strGrenzwertverletzung)
                Else
                    MsgBox(strDerStandardwertIstKleinerAlsDasMinimum & intstrHexPraefix & dblMinimum.ToString(intstrFormat) & intstrHexSuffix & strDerWertWirdKorrigiert, , _
                           strGrenzwertverletzung)
                End If
            End If
            dblStandardWert = dblMinimum
            blnTempKorrigiert = True
        End If

        If blnPruefeMaximum = True And dblStandardWert > dblMaximum And blnStandardIstGesetzt = True And blnMaximumIstGesetzt = True Then
            If Not Me.TopLevelControl Is Nothing Or Me.DesignMode = True Then
                If blnHexDarstellung = True Then
                    MsgBox(strDerStandardwertIstGrößerAlsDasMaximum & intstrHexPraefix & Dec2Hex(dblMaximum) & intstrHexSuffix & strDerWertWirdKorrigiert, , _
                           strGrenzwertverletzung)
                Else
                    MsgBox(strDerStandardwertIstGrößerAlsDasMaximum & intstrHexPraefix & dblMaximum.ToString(intstrFormat) & intstrHexSuffix & strDerWertWirdKorrigiert, , _
                           strGrenzwertverletzung)
                End If
            End If
            dblStandardWert = dblMaximum
            blnTempKorrigiert = True
        End If

        '##### IntegerWert nachziehen (dabei Rundung)
        Try
            ' CInt rounds half to even, so 2.5 gives 2 and 3.5 gives 4. A value outside the
            ' Integer range throws an overflow, which leaves intAktWert at 0.
            intAktWert = CInt(dblAktWert)
        Catch
            intAktWert = 0
        End Try
        ' Only text entry gets its own redisplay here, showing the value after clamping. Other
        ' triggers already rendered the text earlier in the method.
        If ausloeser = enmupdateAusloeser.Text Then
            If blnHexDarstellung = True Then
                Me.Text = intstrHexPraefix & Dec2Hex(dblAktWert) & intstrHexSuffix
            Else
                Me.Text = dblAktWert.ToString(intstrFormat)
            End If
        End If

        'darstellen Text
        If blnTempKorrigiert = True Then
            ' After any correction the text is rewritten and selected with focus, so the user sees
            ' the corrected value and can overwrite it.
            Me.Text = intstrHexPraefix & dblAktWert.ToString(intstrFormat) & intstrHexSuffix
            Me.Focus()
            Me.SelectAll()
        End If

        ' The comparison is against the last reported values rather than the value at entry. A
        ' change made to dblAktWert outside this method is therefore reported at the next call.
        If dblAltWert <> dblAktWert Then
            dblAltWert = dblAktWert
            RaiseEvent DoubleWertHatSichGeaendert(Me)
        End If
        If intAltWert <> intAktWert Then
            intAltWert = intAktWert
            RaiseEvent IntegerWertHatSichGeaendert(Me)
        End If
    End Sub

    ''' <summary>
    ''' Setzt das Minimum und Maximum des Anzeigebereichs.
    ''' </summary>
    ''' <param name="dblMin">Unterer Grenzwert</param>
    ''' <param name="dblMax">Oberer Grenzwert</param>
    Public Function SetMinMax(ByVal dblMin As Double, ByVal dblMax As Double) As Boolean
        ' Equal limits are rejected as well as crossed ones. In that case a message is shown,
        ' nothing changes and the implicit return gives False. The IstGesetzt flags are not
        ' touched, so clamping by these limits also needs Minimum and Maximum to have been
        ' assigned once through their properties.
        If dblMin >= dblMax Then
            MsgBox(strDasMinimum & intstrHexPraefix & dblMin.ToString(intstrFormat) & intstrHexSuffix & _
                       strIstGrößerAlsDasMaximum & intstrHexPraefix & dblMax.ToString(intstrFormat) & intstrHexSuffix & strDieGrenzenWerdenNichtGeändert, , _
                       strGrenzwertverletzung)
        Else : dblMinimum = dblMin : dblMaximum = dblMax
            ' Re-running the update clamps the current and default values to the new range
            ' wherever their checks are on.
            darstellenZahl(enmupdateAusloeser.DoubleWert)
            Return True
        End If
    End Function

    Private Sub J_NumericBox_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Each time the box becomes visible, the value is rendered and checked against the limits,
        ' and the change events are raised if it moved.
        If Me.Visible = True Then
            darstellenZahl(enmupdateAusloeser.DoubleWert)
        End If
    End Sub

    Private Sub J_NumericBox_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TabIndexChanged
        ' A change to TabIndex 0 is ignored. Any other tab index re-runs the same update as a
        ' DoubleWert assignment.
        If Me.TabIndex = 0 Then Exit Sub
        darstellenZahl(enmupdateAusloeser.DoubleWert)
    End Sub
End Class
