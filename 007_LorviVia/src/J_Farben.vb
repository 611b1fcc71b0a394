' Provides a WinForms control for picking a color. The chosen color is held as the control's own
' BackColor and shown in a bordered field, and a button on the right opens a color dialog that
' raises WertHatSichGeaendert when the pick differs. Through J_Objekt the control also joins the
' parent form's bulk operations: remembering and restoring its color, resetting it to
' StandardWert, and saving or loading it through a J_Verwaltung as the ARGB integer in decimal
' text. The flags Merken, SetzeStandard and Speichern gate these operations, and the Vor/Nach
' events let handlers cancel a save or load or follow a load.
Imports System.ComponentModel

<System.ComponentModel.DefaultEvent("WertHatSichGeaendert"), ToolboxBitmap(GetType(J_Farben), "J_Farben.bmp")> _
Public Class J_Farben
    Inherits System.Windows.Forms.Control
    Implements J_Objekt

    Public Event WertHatSichGeaendert(ByVal sender As Object)
    Public Event VorSpeichereKomponente As J_Objekt.VorSpeichereKomponenteEventHandler Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente As J_Objekt.VorLadeKomponenteEventHandler Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente As J_Objekt.NachLadeKomponenteEventHandler Implements J_Objekt.NachLadeKomponente

    ''' <summary>
    ''' Sets the starting layout and color. It must run after InitializeComponent, because it uses
    ''' btnSelect.
    ''' </summary>
    Private Sub init()

        'freigegebene Variablen setzen
        Me.TabStop = False
        Me.Width = 100
        Me.btnSelect.Top = 0
        Me.btnSelect.Height = 20
        ' Setting the color through Farbe rather than BackColor also puts the button back to the
        ' system control color.
        Me.Farbe = System.Drawing.Color.Black

        Anordnen()

    End Sub

    ''' <summary>
    ''' The dialog opens preset to the current color. Colors are compared by ToArgb, so a color with
    ''' the same channels but a different name counts as equal. The event fires only on a real
    ''' change, not when the user confirms the same color.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        Dim mydialog As System.Windows.Forms.ColorDialog
        mydialog = New System.Windows.Forms.ColorDialog
        mydialog.Color = Me.Farbe
        If mydialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Me.Farbe.ToArgb <> mydialog.Color.ToArgb Then
                Me.Farbe = mydialog.Color
                RaiseEvent WertHatSichGeaendert(Me)
            End If
        End If
        mydialog.Dispose()

    End Sub

    ''' <summary>
    ''' Keeps the control one button high and pins the button to the right edge. For example, with
    ''' Width 100 and a 24 wide button, the button sits at Left 76.
    ''' </summary>
    Private Sub Anordnen()

        Me.Height = 20
        Me.btnSelect.Left = Me.Width - Me.btnSelect.Width

    End Sub

    ''' <summary>
    ''' Layout runs before the base call, so Resize handlers already see the fixed height and button
    ''' position. Invalidate then redraws the border for the new width.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)

        Anordnen()

        MyBase.OnResize(e)

        Invalidate()

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        MyBase.OnPaint(e)

        ' The border frames only the part left of the button. The color itself is the BackColor
        ' background drawn by the base control.
        ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(0, 0, Me.Width - Me.btnSelect.Width, Me.Height), Me.enuRand)


    End Sub

#Region " unverbundene Eigenschaften "

    ''' <summary>
    ''' Border style of the color field. Setting it through FarbRand repaints the control at once.
    ''' </summary>
    Dim enuRand As System.Windows.Forms.Border3DStyle = Border3DStyle.Sunken
    <CategoryAttribute("Jaeger"), _
    DescriptionAttribute("Gibt die Darstellungsform der Anzeige an."), _
    DefaultValueAttribute(GetType(System.Windows.Forms.Border3DStyle), "Sunken")> _
    Public Property FarbRand() As System.Windows.Forms.Border3DStyle
        Get
            FarbRand = Me.enuRand
        End Get
        Set(ByVal value As System.Windows.Forms.Border3DStyle)
            Me.enuRand = value
            Invalidate()
        End Set
    End Property

    Dim blnBildAnzeigen As Boolean = True
    <CategoryAttribute("Jaeger"), _
    DescriptionAttribute("Gibt an, ob rechts neben dem Text ein Ordner-Symbol erscheint."), _
    DefaultValueAttribute(True)> _
    Public Property BildAnzeigen() As Boolean
        Get
            BildAnzeigen = Me.blnBildAnzeigen
        End Get
        Set(ByVal Wert As Boolean)
            ' When the image is shown, the button text is cleared. Otherwise the text "..."
            ' replaces the PicAnzeige image.
            Me.blnBildAnzeigen = Wert
            If Me.blnBildAnzeigen Then
                Me.btnSelect.Image = Me.PicAnzeige.Image
                Me.btnSelect.Text = ""
            Else
                Me.btnSelect.Image = Nothing
                Me.btnSelect.Text = "..."
            End If
        End Set
    End Property

    ''' <summary>
    ''' The color has no field of its own: it is the control's BackColor, so setting BackColor
    ''' directly also changes Farbe.
    ''' </summary>
    <CategoryAttribute("Jaeger"), _
    DescriptionAttribute("Gibt die aktuelle Farbe zurück oder setzt diese."), _
    DefaultValueAttribute(GetType(System.Drawing.Color), "Black")> _
    Public Overloads Property Farbe() As System.Drawing.Color
        Get
            Farbe = Me.BackColor
        End Get
        Set(ByVal Wert As System.Drawing.Color)
            Me.BackColor = Wert
            ' Child controls inherit the parent's BackColor unless they have their own, so this
            ' keeps the button from taking on the picked color.
            Me.btnSelect.BackColor = System.Drawing.SystemColors.Control
            Invalidate()
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'Der Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        Call init()
    End Sub

#End Region

#Region " J_Objekt "

    ''' <summary>
    ''' Gates saving and loading, and also SetupWurdeGeaendert.
    ''' </summary>
    Dim blnSpeichern As Boolean = True
    <CategoryAttribute("Jaeger"), _
    DescriptionAttribute("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird."), _
    DefaultValueAttribute(True)> _
    Public Property Speichern() As Boolean
        Get
            Speichern = Me.blnSpeichern
        End Get
        Set(ByVal Wert As Boolean)
            Me.blnSpeichern = Wert
        End Set
    End Property

    Dim blnStandardSetzen As Boolean = True
    <CategoryAttribute("Jaeger"), _
    DescriptionAttribute("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird."), _
    DefaultValueAttribute(True)> _
    Public Property SetzeStandard() As Boolean
        Get
            SetzeStandard = Me.blnStandardSetzen
        End Get
        Set(ByVal Wert As Boolean)
            Me.blnStandardSetzen = Wert
        End Set
    End Property

    Dim blnMerken As Boolean = True
    <CategoryAttribute("Jaeger"), _
    DescriptionAttribute("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird."), _
    DefaultValueAttribute(True)> _
    Public Property Merken() As Boolean
        Get
            Merken = Me.blnMerken
        End Get
        Set(ByVal Wert As Boolean)
            Me.blnMerken = Wert
        End Set
    End Property

    <CategoryAttribute("Jaeger"), _
    DescriptionAttribute("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist."), _
    DefaultValueAttribute("")> _
    Public Property StandardWert() As System.Drawing.Color
        Get
            StandardWert = Me.colStandardWert
        End Get
        Set(ByVal Wert As System.Drawing.Color)
            Me.colStandardWert = Wert
        End Set
    End Property

    Friend Shadows Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte

        If Merken = True Then
            colMerker = Farbe
        End If

    End Sub

    ''' <summary>
    ''' Also serves as the fallback when the setup file has no value for this control.
    ''' </summary>
    Dim colStandardWert As System.Drawing.Color = Color.Black

    ''' <summary>
    ''' Snapshot written by MerkeAktuelleWerte and read by SetzeGemerkteWerte and
    ''' EinstellungWurdeGeaendert. It stays Black until a color is first remembered.
    ''' </summary>
    Dim colMerker As System.Drawing.Color = Color.Black

    Friend Shadows Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte

        If Merken = True Then
            ' Assigning Farbe here does not raise WertHatSichGeaendert; in this class only the
            ' dialog path raises that event.
            Farbe = colMerker
        End If

    End Sub

    Friend Shadows Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte

        If SetzeStandard = True Then
            Farbe = StandardWert
        End If

    End Sub

    Friend Shadows Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen

        Dim e As New System.ComponentModel.CancelEventArgs
        If Speichern() Then
            ' A handler can set e.Cancel to skip writing this control.
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, e)
            If e.Cancel = False Then
                ' Writes the ARGB value as decimal text; for example, Black is stored as
                ' -16777216.
                Verwaltung.FuegeWertAnInt(Farbe.ToArgb.ToString, "")
            End If
        End If

    End Sub

    Friend Shadows Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen

        Dim e As New System.ComponentModel.CancelEventArgs
        Dim strWert As String = ""
        If Speichern() Then
            RaiseEvent VorLadeKomponente(Me, Verwaltung, e)
            If e.Cancel = False Then
                ' If the entry is missing, strWert receives the StandardWert ARGB text, so loading
                ' then resets the control to its default.
                Verwaltung.LeseWertAusInt(strWert, StandardWert.ToArgb.ToString, "")
                ' Int32.Parse throws on text that is not a whole number, and the load then stops
                ' before NachLadeKomponente is raised.
                Farbe = System.Drawing.Color.FromArgb(Int32.Parse(strWert))
                RaiseEvent NachLadeKomponente(Me, Verwaltung)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when remembering is on and the color differs from the snapshot. Otherwise
    ''' the function falls through and yields False.
    ''' </summary>
    Friend Shadows Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        'Aktuelle Werte mit gemerkten Werten vergleichen

        If Me.Merken Then
            If Me.Farbe.ToArgb.ToString <> colMerker.ToArgb.ToString Then
                Return True
            End If
        End If

    End Function

    Friend Shadows Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        'Aktuelle Werte mit den Werten der Setupdatei vergleichen

        Dim strWert As String = ""

        If Me.Speichern Then
            ' Because StandardWert is the read default, a missing entry counts as unchanged while
            ' the current color equals StandardWert. The function yields False when Speichern is
            ' off.
            Verwaltung.LeseWertAusInt(strWert, Me.StandardWert.ToArgb.ToString, "")
            If Me.Farbe.ToArgb.ToString <> strWert Then
                Return True
            Else
            End If
        Else
        End If

    End Function

#End Region

End Class
