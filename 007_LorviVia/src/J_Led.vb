' Draws a small LED-style indicator control in one of seven shapes, whose fill is its BackColor,
' switched between an on and an off colour by the An state. The control's Region is rebuilt from
' the chosen shape on every resize or shape change so only the shape shows, while OnPaint adds the
' border and, for the round-with-reflex form, a white highlight arc. A shared BlinkClass timer
' walks all live instances and toggles those in blink mode. The J_Objekt members let a surrounding
' form store, load, snapshot, restore and reset the on/off state through J_Verwaltung, each gated
' by its own flag.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

<System.Drawing.ToolboxBitmap(GetType(J_Led), "J_Led.bmp")> _
Public Class J_Led
    Implements J_Objekt

    ''' <summary>
    ''' RundMitReflex is the only form that forces a square size (Form setter, SetBoundsCore) and
    ''' gets the white highlight in OnPaint.
    ''' </summary>
    Public Enum eForm
        Rund          ' Kreis
        RundMitReflex ' Kreis mit Reflex
        Rechteckig    ' Rechteck
        PfeilNachOben ' Pfeil
        PfeilNachUnten
        PfeilNachRechts
        PfeilNachLinks
    End Enum

    Private pForm As eForm = eForm.RundMitReflex
    Private blnGleichesSeitenverhältnis As Boolean = False
    Private intRandbreite As Integer = 2
    Private colFarbeAus As Color = Color.Green
    Private colFarbeAn As Color = Color.Lime
    Private blnLedAn As Boolean = False
    Private blnBlinkmodusAn As Boolean = False
    Private intBlinkIntervall As Integer = 100
    ''' <summary>
    ''' Milliseconds counted since the last blink toggle; advanced by 100 per shared timer tick and
    ''' reset to 0 on each toggle and whenever BlinkmodusAn is set.
    ''' </summary>
    Private intBlinkTeilSchritt As Integer = 0
    Private blnSpeichern As Boolean = True
    Private blnMerken As Boolean = True
    Private blnStandardSetzen As Boolean = True
    Private blnStandardWert As Boolean = False
    ''' <summary>
    ''' Snapshot of An taken by MerkeAktuelleWerte; SetzeGemerkteWerte restores it and
    ''' EinstellungWurdeGeaendert compares against it.
    ''' </summary>
    Private blnMerker As Boolean = False
    Private blnInteraktiv As Boolean = False

    ''' <summary>
    ''' One shared timer serves every LED. Each instance adds itself to arlLedListe in init and
    ''' removes itself when it is disposed.
    ''' </summary>
    Private Shared classBlink As New BlinkClass
    Friend Class BlinkClass
        ''' <summary>
        ''' The Tick event marks this as a Windows Forms timer; Interval is never set, so it fires
        ''' at that timer's default of 100 ms, the same step OnTimer adds per tick.
        ''' </summary>
        Private Timer As New Timer
        Public arlLedListe As New ArrayList
        Public Sub New()
            ' Enabled at construction, so the timer runs as soon as the shared field exists, even
            ' while no LED blinks.
            Timer.Enabled = True
            AddHandler Timer.Tick, AddressOf OnTimer
        End Sub

        ''' <summary>
        ''' Example: with BlinkIntervall 300 the counter goes 100, 200, 300; the third tick resets
        ''' it and flips An, so one on-plus-off cycle takes six ticks. LEDs not in blink mode are
        ''' skipped and keep their counter.
        ''' </summary>
        Public Sub OnTimer(ByVal sender As System.Object, ByVal e As System.EventArgs)
            For Each Led As J_Led In arlLedListe
                If Led.BlinkmodusAn Then
                    Led.BlinkTeilSchritt += 100
                    If Led.BlinkTeilSchritt >= Led.BlinkIntervall Then
                        Led.BlinkTeilSchritt = 0
                        Led.An = Not Led.An
                    End If
                End If
            Next
        End Sub
    End Class

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()
        init()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub init()
        ' Registers with the shared blink timer until the instance is disposed.
        classBlink.arlLedListe.Add(Me)
        ' The LED starts off, so the fill starts as the off colour.
        BackColor = FarbeAus
        ' Setting Size goes through SetBoundsCore, which squares RundMitReflex and already
        ' rebuilds the region.
        Size = New System.Drawing.Size(24, 24)
        UpdateRegion()
    End Sub

    ''' <summary>
    ''' Without this removal the shared list would keep the disposed control and the timer would
    ''' keep toggling its An.
    ''' </summary>
    Private Sub J_Led_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        classBlink.arlLedListe.Remove(Me)
    End Sub
#Region " J-Wizard "
    ''' <summary>
    ''' Raised by SpeichereEinstellungen and LadeEinstellungen; a handler can set e.Cancel to skip
    ''' the write or the read.
    ''' </summary>
    Public Shadows Event VorSpeichereKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As System.ComponentModel.CancelEventArgs) Implements J_Objekt.VorSpeichereKomponente
    Public Shadows Event VorLadeKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As System.ComponentModel.CancelEventArgs) Implements J_Objekt.VorLadeKomponente
    Public Shadows Event NachLadeKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.NachLadeKomponente
    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird."), DefaultValue(True)> _
    Public Property Speichern() As Boolean
        Get
            Return blnSpeichern
        End Get
        Set(ByVal Value As Boolean)
            blnSpeichern = Value
        End Set
    End Property

    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird."), DefaultValue(True)> _
    Public Property SetzeStandard() As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(ByVal Value As Boolean)
            blnStandardSetzen = Value
        End Set
    End Property

    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird."), DefaultValue(True)> _
    Public Property Merken() As Boolean
        Get
            Return blnMerken
        End Get
        Set(ByVal Value As Boolean)
            blnMerken = Value
        End Set
    End Property

    <Category("Jaeger"), Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist."), DefaultValue(False)> _
    Public Property StandardWert() As Boolean
        Get
            Return blnStandardWert
        End Get
        Set(ByVal Value As Boolean)
            blnStandardWert = Value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer because the fill is driven by FarbeAn/FarbeAus through
    ''' UebernehmeFarbe; a value set here is overwritten on the next state or colour change.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the border colour, which the designer sees as FarbeRand instead.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As Color)
            MyBase.ForeColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Friend so BlinkClass can advance and reset it; not shown in the property grid.
    ''' </summary>
    <Browsable(False), Category("Jaeger"), DefaultValue(0)> _
    Friend Property BlinkTeilSchritt() As Integer
        Get
            Return intBlinkTeilSchritt
        End Get
        Set(ByVal Value As Integer)
            intBlinkTeilSchritt = Value
        End Set
    End Property

    <Category("Jaeger"), Description("Bestimmt das Erscheinungsbild der LED."), DefaultValue(GetType(eForm), "RundMitReflex")> _
    Public Property Form() As eForm
        Get
            Return pForm
        End Get
        Set(ByVal Value As eForm)
            pForm = Value
            ' Height = Width passes through SetBoundsCore, which squares the size and rebuilds the
            ' region too; UpdateRegion still runs for forms whose size does not change.
            If pForm = eForm.RundMitReflex Then Height = Width
            UpdateRegion()
        End Set
    End Property

    <Category("Jaeger"), Description("Erzwingt ein gleiches Seitenverhältnis."), DefaultValue(False)> _
        Public Property GleichesSeitenverhältnis() As Boolean
        Get
            Return blnGleichesSeitenverhältnis
        End Get
        Set(ByVal Value As Boolean)
            blnGleichesSeitenverhältnis = Value
            ' Only squares when switched on; switching it off leaves the current size.
            If blnGleichesSeitenverhältnis Then Height = Width
        End Set
    End Property

    <Category("Jaeger"), Description("Breite des LED Randes (Wert 0: ohne Rand)."), DefaultValue(2)> _
        Public Property Randbreite() As Integer
        Get
            Randbreite = Me.intRandbreite
        End Get
        Set(ByVal Value As Integer)
            ' Negative widths are ignored; 0 suppresses the border in OnPaint.
            If Value >= 0 Then
                intRandbreite = Value
                Invalidate()
            End If
        End Set
    End Property

    <Category("Jaeger"), Description("Farbe für den Zustand: Aus."), DefaultValue(GetType(Color), "Green")> _
    Public Property FarbeAus() As System.Drawing.Color
        Get
            Return Me.colFarbeAus
        End Get
        Set(ByVal Value As Color)
            colFarbeAus = Value
            UebernehmeFarbe()
        End Set
    End Property

    <Category("Jaeger"), Description("Farbe für den Zustand: An."), DefaultValue(GetType(Color), "Lime")> _
    Public Property FarbeAn() As System.Drawing.Color
        Get
            Return colFarbeAn
        End Get
        Set(ByVal Value As Color)
            colFarbeAn = Value
            UebernehmeFarbe()
        End Set
    End Property

    <Category("Jaeger"), Description("Farbe für den Rand."), DefaultValue(GetType(Color), "Black")> _
    Public Property FarbeRand() As System.Drawing.Color
        Get
            Return ForeColor
        End Get
        Set(ByVal Value As Color)
            ForeColor = Value
        End Set
    End Property

    <Category("Jaeger"), Description("Schaltet die LED auf den Zustand: An. Nicht in Kombination mit dem Blinkmodus."), DefaultValue(False)> _
    Public Property An() As Boolean
        Get
            Return Me.blnLedAn
        End Get
        Set(ByVal Value As Boolean)
            ' Only the fill colour changes here; blink mode keeps running and flips this value
            ' again on its next toggle.
            blnLedAn = Value
            UebernehmeFarbe()
        End Set
    End Property

    <Category("Jaeger"), Description("Lässt die LED automatisch blinken. Mit dem Ausschalten wird auch die LED ausgeschaltet."), DefaultValue(False), RefreshProperties(RefreshProperties.All)> _
    Public Property BlinkmodusAn() As Boolean
        Get
            Return blnBlinkmodusAn
        End Get
        Set(ByVal Value As Boolean)
            blnBlinkmodusAn = Value
            ' Blinking starts in the on state and switching blink off also switches the LED off;
            ' the counter restart makes the first toggle come a full interval later.
            An = Value
            BlinkTeilSchritt = 0
        End Set
    End Property

    <Category("Jaeger"), Description("Blinkrate in Millisekunden, wird in 100er Schritten eingestellt"), DefaultValue(100)> _
    Public Property BlinkIntervall() As Integer
        Get
            Return intBlinkIntervall
        End Get
        Set(ByVal Value As Integer)
            ' Rounds up to a multiple of 100 because the timer advances in 100 ms steps: 250 gives
            ' (249 \ 100 + 1) * 100 = 300, 100 stays 100, 101 gives 200; zero and negatives are
            ' ignored.
            If Value > 0 Then intBlinkIntervall = ((Value - 1) \ 100 + 1) * 100
        End Set
    End Property

    <Category("Jaeger"), Description("Gibt an, ob die LED bei einem Mausklick ihren Zustand wechselt"), DefaultValue(False)> _
    Public Property Interaktiv() As Boolean
        Get
            Return blnInteraktiv
        End Get
        Set(ByVal Value As Boolean)
            blnInteraktiv = Value
        End Set
    End Property
#End Region

#Region " Custom paint "

    ''' <summary>
    ''' Builds the clipping Region from the shape inset by 1 pixel; outside it the parent shows
    ''' through, and inside it the background is painted with BackColor, which is how the LED colour
    ''' appears.
    ''' </summary>
    Private Sub UpdateRegion()
        Dim pnts() As Point
        Dim path As New System.Drawing.Drawing2D.GraphicsPath()
        ' Width / 2 is a Double converted back to Integer with banker's rounding: width 25 gives
        ' 12.5, stored as 12; width 27 gives 13.5, stored as 14.
        Dim center_x As Integer = Width / 2
        Dim center_y As Integer = Height / 2
        Select Case pForm
            Case eForm.RundMitReflex, eForm.Rund
                path.AddEllipse(1, 1, Width - 2, Height - 2)
            Case eForm.Rechteckig
                path.AddRectangle(New Rectangle(1, 1, Width - 2, Height - 2))
            Case eForm.PfeilNachOben
                pnts = New Point() {New Point(center_x, 1), New Point(Width - 1, Height - 1), New Point(1, Height - 1)}
                path.AddPolygon(pnts)
            Case eForm.PfeilNachUnten
                pnts = New Point() {New Point(center_x, Height - 1), New Point(1, 1), New Point(Width - 1, 1)}
                path.AddPolygon(pnts)
            Case eForm.PfeilNachRechts
                pnts = New Point() {New Point(Width - 1, center_y), New Point(1, Height - 1), New Point(1, 1)}
                path.AddPolygon(pnts)
            Case eForm.PfeilNachLinks
                pnts = New Point() {New Point(1, center_y), New Point(Width - 1, 1), New Point(Width - 1, Height - 1)}
                path.AddPolygon(pnts)
        End Select

        Region = New Region(path)
        path.Dispose()

        ' Force redraw.
        Invalidate()
    End Sub

    Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal boundsSpecified As System.Windows.Forms.BoundsSpecified)
        ' Every resize passes here: the height follows the width when the aspect flag is set or
        ' the form is RundMitReflex, so a requested 30x20 becomes 30x30.
        If blnGleichesSeitenverhältnis Or pForm = eForm.RundMitReflex Then height = width
        MyBase.SetBoundsCore(x, y, width, height, boundsSpecified)
        ' The region is built in pixels from the current size, so it must be rebuilt after each
        ' bounds change or the old shape would clip the new size.
        UpdateRegion()
    End Sub

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        If pForm = eForm.RundMitReflex Then
            ' For a 24 px LED the pen is 3 px wide and posX = posY = 24 / 4.5 = 5.33, rounded to
            ' 5, so the arc lies in the rectangle (5, 5, 14, 14).
            Dim reflexfarbe As New Pen(System.Drawing.Color.White, CInt(Width / 8))
            reflexfarbe.EndCap = System.Drawing.Drawing2D.LineCap.Round
            reflexfarbe.StartCap = System.Drawing.Drawing2D.LineCap.Round
            Dim posX As Integer = Width / 4.5
            Dim posY As Integer = Height / 4.5
            ' Starts at 270 degrees (top) and sweeps 90 degrees counter-clockwise to 180 (left),
            ' placing the highlight on the upper-left quarter.
            pe.Graphics.DrawArc(reflexfarbe, posX, posY, Width - 2 * posX, Height - 2 * posY, 270, -90)
            reflexfarbe.Dispose()
        End If
        If intRandbreite > 0 Then
            ' The pen is one pixel wider than Randbreite, and the outline follows the full bounds
            ' while the region sits 1 pixel inside them, so the outer part of the stroke is
            ' clipped.
            Dim rand As New Pen(ForeColor, intRandbreite + 1)
            rand.Alignment = System.Drawing.Drawing2D.PenAlignment.Inset

            Dim pnts() As Point
            Dim center_x As Integer = Width / 2
            Dim center_y As Integer = Height / 2
            Select Case pForm
                Case eForm.Rund, eForm.RundMitReflex
                    pe.Graphics.DrawEllipse(rand, 0, 0, Width, Height)
                Case eForm.Rechteckig
                    pe.Graphics.DrawRectangle(rand, 0, 0, Width, Height)
                Case eForm.PfeilNachOben
                    pnts = New Point() {New Point(center_x, 0), New Point(Width, Height), New Point(0, Height)}
                    pe.Graphics.DrawPolygon(rand, pnts)
                Case eForm.PfeilNachUnten
                    pnts = New Point() {New Point(center_x, Height), New Point(0, 0), New Point(Width, 0)}
                    pe.Graphics.DrawPolygon(rand, pnts)
                Case eForm.PfeilNachRechts
                    pnts = New Point() {New Point(Width, center_y), New Point(0, Height), New Point(0, 0)}
                    pe.Graphics.DrawPolygon(rand, pnts)
                Case eForm.PfeilNachLinks
                    pnts = New Point() {New Point(0, center_y), New Point(Width, 0), New Point(Width, Height)}
                    pe.Graphics.DrawPolygon(rand, pnts)
            End Select
            rand.Dispose()
        End If
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' MyBase.OnClick runs first, so Click handlers still see the state from before the toggle.
        MyBase.OnClick(e)
        If blnInteraktiv Then An = Not An
    End Sub
#End Region

#Region " Hilfsfunktionen "
    ''' <summary>
    ''' The one place that maps the on/off state to a colour; every setter touching the state or a
    ''' colour calls it.
    ''' </summary>
    Private Sub UebernehmeFarbe()
        If blnLedAn Then BackColor = FarbeAn Else BackColor = FarbeAus
    End Sub

    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        ' Only the on/off state is remembered; shape, colours and blink mode are not part of the
        ' snapshot.
        If blnMerken Then blnMerker = An
    End Sub

    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        ' Assigns through An, so the fill colour follows the restored state.
        If blnMerken Then An = blnMerker
    End Sub

    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        If blnStandardSetzen Then An = blnStandardWert
    End Sub

    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        If blnSpeichern Then
            Dim e As New System.ComponentModel.CancelEventArgs()
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, e)

            ' Cancel stays False unless a VorSpeichereKomponente handler sets it; the state is
            ' stored as its text, True or False.
            If Not e.Cancel Then Verwaltung.FuegeWertAnInt(An.ToString, "")
        End If
    End Sub

    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        If blnSpeichern Then
            Dim e As New System.ComponentModel.CancelEventArgs()
            RaiseEvent VorLadeKomponente(Me, Verwaltung, e)
            If Not e.Cancel Then
                Dim lokWert As String = ""
                ' StandardWert is passed as text, which its property description names as the
                ' value used when the setup file has no entry.
                Verwaltung.LeseWertAusInt(lokWert, blnStandardWert.ToString, "")
                ' Implicit String-to-Boolean conversion: True and False convert, numeric text
                ' converts by zero or non-zero, and any other text throws InvalidCastException.
                An = lokWert
                ' Raised only after a load that was not cancelled.
                RaiseEvent NachLadeKomponente(Me, Verwaltung)
            End If
        End If
    End Sub

    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        If blnMerken Then
            ' True when the state differs from the last snapshot; with Merken off the function
            ' value is never assigned and stays False.
            EinstellungWurdeGeaendert = IIf(An = blnMerker, False, True)
        End If
    End Function
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        If blnSpeichern Then
            Dim AktSetupWert As String = ""
            ' Reads the value currently stored through Verwaltung and compares it with the live
            ' state; with Speichern off the result stays False.
            Verwaltung.LeseWertAusInt(AktSetupWert, blnStandardWert.ToString, "")
            SetupWurdeGeaendert = IIf(An = AktSetupWert, False, True)
        End If
    End Function

#End Region

End Class
