' Provides a directory picker made of a text box and a browse button that opens a folder browser
' dialog, and plugs it into the form-wide save, load, remember and reset cycle of J_Objekt. The
' text box text is the one value the control keeps: browsing, restoring, resetting and loading
' write it, while saving, comparing and the Verzeichnis and pathname properties read it. Each
' J_Objekt member is implemented privately and forwards to a Friend method of the same purpose, so
' code in the same assembly can call it directly. Layout is recomputed in Anordnen whenever the
' control resizes.
Option Strict On

<System.Drawing.ToolboxBitmap(GetType(LorviVia.J_Directoryselect), "J_Directoryselect.bmp")> _
Partial Public Class J_Directoryselect
    Inherits Control
    Implements J_Objekt

    'Wenn ein neuer Wert festgelegt wird bzw. in der TextBox ein neues Zeichen erscheint, wird das Event ausgelöst
    Public Event WertGeaendert(ByVal sender As Object, ByVal Wert As String)

    ''' <summary>
    ''' Drives the button's look in the BildAnzeigen setter: the icon taken from PicIcon when True,
    ''' a "..." caption when False.
    ''' </summary>
    Private blnBildAnzeigen As Boolean = True
    ''' <summary>
    ''' Gates SpeichereEinstellungen, LadeEinstellungen and SetupWurdeGeaendert; when False the
    ''' first two do nothing and the last returns False.
    ''' </summary>
    Private blnSpeichern As Boolean = True
    ''' <summary>
    ''' Gates remembering, restoring and EinstellungWurdeGeaendert together, so strMerker is only
    ''' read or written while this is True.
    ''' </summary>
    Private blnMerken As Boolean = True
    Private blnStandardSetzen As Boolean = True
    ''' <summary>
    ''' When True, restoring, resetting and loading also copy the new path into the dialog's
    ''' SelectedPath.
    ''' </summary>
    Private blnPfadBeimLadenUebernehmen As Boolean = True
    ''' <summary>
    ''' Written into the text box by SetzeStandardWerte and passed to LeseWertAusInt by both loading
    ''' and SetupWurdeGeaendert.
    ''' </summary>
    Private strStandardWert As String = ""
    ''' <summary>
    ''' Snapshot of the text box taken by MerkeAktuelleWerte; it is the baseline for
    ''' SetzeGemerkteWerte and EinstellungWurdeGeaendert.
    ''' </summary>
    Private strMerker As String = ""
    Private strTitel As String = ""
    Private strFilter As String = ""

    ''' <summary>
    ''' These handlers receive a CancelEventArgs; setting Cancel skips the write or read that would
    ''' follow.
    ''' </summary>
    Public Event VorSpeichereKomponente As J_Objekt.VorSpeichereKomponenteEventHandler Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente As J_Objekt.VorLadeKomponenteEventHandler Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente As J_Objekt.NachLadeKomponenteEventHandler Implements J_Objekt.NachLadeKomponente
    <System.ComponentModel.DefaultValue(""), _
    System.ComponentModel.Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist."), _
    System.ComponentModel.Category("Jaeger")> _
    Public Property Standardwert() As String
        Get
            Return strStandardWert
        End Get
        Set(ByVal value As String)
            strStandardWert = value
        End Set
    End Property
    <System.ComponentModel.Category("Jaeger"), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird.")> _
    Public Property Speichern() As Boolean
        Get
            Return blnSpeichern
        End Get
        Set(ByVal value As Boolean)
            blnSpeichern = value
        End Set
    End Property
    <System.ComponentModel.Category("Jaeger"), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird.")> _
    Public Property SetzeStandard() As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(ByVal value As Boolean)
            blnStandardSetzen = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Jaeger"), _
    System.ComponentModel.Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird.")> _
    Public Property Merken() As Boolean
        Get
            Return blnMerken
        End Get
        Set(ByVal value As Boolean)
            blnMerken = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Jaeger"), _
    System.ComponentModel.Description("Gibt an ob beim Laden das Startverzeichnis auf den geladenen Pfad festgelegt wird.")> _
    Public Property PfadBeimLadenUebernehmen() As Boolean
        Get
            Return blnPfadBeimLadenUebernehmen
        End Get
        Set(ByVal value As Boolean)
            blnPfadBeimLadenUebernehmen = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the text box directly; this setter raises no WertGeaendert.
    ''' </summary>
    <System.ComponentModel.DefaultValue(""), _
    System.ComponentModel.Category("Jaeger"), _
    System.ComponentModel.Description("Gibt das Verzeichnis an in dem der Dialog startet.")> _
    Public Property Verzeichnis() As String
        Get
            Return TxtPathname.Text
        End Get
        Set(ByVal Wert As String)
            TxtPathname.Text = Wert
        End Set
    End Property

    ''' <summary>
    ''' Copied into the dialog's Description each time the browse button is clicked.
    ''' </summary>
    <System.ComponentModel.DefaultValue(""), _
    System.ComponentModel.Category("Jaeger"), _
    System.ComponentModel.Description("Gibt den Titel des Dialogs an.")> _
    Public Property Titel() As String
        Get
            Return strTitel
        End Get
        Set(ByVal value As String)
            strTitel = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DefaultValue(""), _
    System.ComponentModel.Category("Jaeger"), _
    System.ComponentModel.Description("Gibt den gewählten Dateinamen mit komplettem Pfad zurück.")> _
    Public ReadOnly Property pathname() As String
        Get
            Return TxtPathname.Text
        End Get
    End Property

    <System.ComponentModel.Category("Jaeger"), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Description("Gibt an, ob rechts neben dem Text ein Ordner-Symbol erscheint.")> _
    Public Property BildAnzeigen() As Boolean
        Get
            Return blnBildAnzeigen
        End Get
        Set(ByVal value As Boolean)
            blnBildAnzeigen = value
            If blnBildAnzeigen = True Then
                BtnBrowse.Image = PicIcon.Image
                BtnBrowse.Text = ""
            Else
                BtnBrowse.Image = Nothing
                BtnBrowse.Text = "..."
            End If
        End Set
    End Property

    ''' <summary>
    ''' init comes after InitializeComponent because it positions TxtPathname and BtnBrowse, which
    ''' the designer code creates.
    ''' </summary>
    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        init()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub init()
        Width = 200
        TxtPathname.Left = 0
        TxtPathname.Top = 0

        ' The button is made as tall as the text box before Anordnen sizes the whole control to
        ' that same height.
        BtnBrowse.Top = 0
        BtnBrowse.Height = TxtPathname.Height
        Anordnen()
    End Sub

    ''' <summary>
    ''' The dialog opens at the path now shown in the text box; WertGeaendert fires only when the
    ''' user confirms with OK and picks a different folder, so choosing the same folder again raises
    ''' nothing.
    ''' </summary>
    Private Sub BtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click
        FbdBrowse.Description = strTitel
        FbdBrowse.SelectedPath = TxtPathname.Text
        FbdBrowse.RootFolder = System.Environment.SpecialFolder.MyComputer
        If FbdBrowse.ShowDialog = DialogResult.OK Then
            If TxtPathname.Text <> FbdBrowse.SelectedPath Then
                TxtPathname.Text = FbdBrowse.SelectedPath
                RaiseEvent WertGeaendert(Me, Verzeichnis)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Places the button flush right of the text box; with Width 200 and a 24-pixel button, for
    ''' example, the text box is 176 wide and the button starts at x 176.
    ''' </summary>
    Private Sub Anordnen()
        Height = TxtPathname.Height
        TxtPathname.Width = Width - BtnBrowse.Width
        BtnBrowse.Left = TxtPathname.Width
    End Sub
    ''' <summary>
    ''' The text box receives the requested height first, and Anordnen then sets the control's
    ''' Height back to whatever height the text box kept, so the control follows the text box rather
    ''' than the requested size.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        TxtPathname.Height = Height
        Anordnen()

        MyBase.OnResize(e)
    End Sub

    ''' <summary>
    ''' Nothing is captured while Merken is False, so strMerker keeps its earlier value.
    ''' </summary>
    Friend Sub MerkeAktuelleWerte()
        If blnMerken = True Then strMerker = TxtPathname.Text
    End Sub
    Private Sub J_Objekt_MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        MerkeAktuelleWerte()
    End Sub

    ''' <summary>
    ''' Restoring replaces the text without raising WertGeaendert; the tooltip still updates through
    ''' TextChanged.
    ''' </summary>
    Friend Sub SetzeGemerkteWerte()
        If blnMerken = True Then
            TxtPathname.Text = strMerker
            If blnPfadBeimLadenUebernehmen = True Then
                FbdBrowse.SelectedPath = TxtPathname.Text
            End If
        End If
    End Sub

    Private Sub J_Objekt_SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        SetzeGemerkteWerte()
    End Sub

    ''' <summary>
    ''' Does nothing when SetzeStandard is False, leaving the current text in place.
    ''' </summary>
    Friend Sub SetzeStandardWerte()
        If blnStandardSetzen Then
            TxtPathname.Text = strStandardWert
            If blnPfadBeimLadenUebernehmen = True Then
                FbdBrowse.SelectedPath = TxtPathname.Text
            End If
        End If
    End Sub
    'Diese Sub setzt die Inhalte auf Standard.
    Private Sub J_Objekt_SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        SetzeStandardWerte()
    End Sub

    ''' <summary>
    ''' A fresh CancelEventArgs starts with Cancel False, so with no handler attached the text is
    ''' always handed to FuegeWertAnInt.
    ''' </summary>
    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung)
        Dim EventBehandelt As New System.ComponentModel.CancelEventArgs
        If blnSpeichern = True Then
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, EventBehandelt)
            If EventBehandelt.Cancel = False Then
                Verwaltung.FuegeWertAnInt(TxtPathname.Text, "")
            End If
        End If
    End Sub
    'Speichert die Einstellungen
    Private Sub J_Objekt_SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        SpeichereEinstellungen(Verwaltung)
    End Sub

    ''' <summary>
    ''' Loading is gated by the same Speichern flag as saving, and NachLadeKomponente is raised only
    ''' when no handler cancelled the load.
    ''' </summary>
    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung)
        Dim EventBehandelt As New System.ComponentModel.CancelEventArgs
        If blnSpeichern = True Then
            RaiseEvent VorLadeKomponente(Me, Verwaltung, EventBehandelt)
            If EventBehandelt.Cancel = False Then
                Verwaltung.LeseWertAusInt(TxtPathname.Text, strStandardWert, "")
                If blnPfadBeimLadenUebernehmen = True Then
                    FbdBrowse.SelectedPath = TxtPathname.Text
                End If
                RaiseEvent NachLadeKomponente(Me, Verwaltung)
            End If
        End If
    End Sub
    'Lädt die Einstellungen
    Private Sub J_Objekt_LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        LadeEinstellungen(Verwaltung)
    End Sub

    ''' <summary>
    ''' When Merken is False the result stays at its default False; otherwise True means the text
    ''' differs from the last snapshot.
    ''' </summary>
    Friend Function EinstellungWurdeGeaendert() As Boolean
        If blnMerken = True Then
            EinstellungWurdeGeaendert = CBool(IIf(TxtPathname.Text = strMerker, False, True))
        End If
    End Function
    Private Function J_Objekt_EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        J_Objekt_EinstellungWurdeGeaendert = EinstellungWurdeGeaendert()
    End Function

    ''' <summary>
    ''' Reads the stored value, with the standard value as fallback, into the local Wert and reports
    ''' True when the text box differs from it; with Speichern off the result stays False.
    ''' </summary>
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean
        Dim Wert As String = ""
        If blnSpeichern = True Then
            Verwaltung.LeseWertAusInt(Wert, strStandardWert, "")
            SetupWurdeGeaendert = CBool(IIf(TxtPathname.Text = Wert, False, True))
        Else
        End If

    End Function
    Private Function J_Objekt_SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        J_Objekt_SetupWurdeGeaendert = SetupWurdeGeaendert(Verwaltung)
    End Function

    ''' <summary>
    ''' Keeps a tooltip with the full path, which stays readable when the text box is too narrow to
    ''' show it.
    ''' </summary>
    Private Sub TxtPathname_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPathname.TextChanged
        TtpTextbox.SetToolTip(TxtPathname, TxtPathname.Text)
    End Sub

End Class
