' A composite control that pairs a text box holding a full file path with a browse button that
' opens a file dialog. Through J_Objekt it takes part in its parent form's snapshot, reset, save
' and load cycles. The text box holds the current value: Filename reads it, and the browse button
' and the restore, reset and load methods write it. Each cycle has its own flag (Merken,
' SetzeStandard, Speichern), and save and load both depend on Speichern, so turning it off takes
' the control out of both. MerkeAktuelleWerte must fill strMerker before SetzeGemerkteWerte or
' EinstellungWurdeGeaendert give meaningful results.
Option Strict On
Option Explicit On 
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.ComponentModel.Design.ComponentDesigner
Imports System.Resources

<ToolboxBitmap(GetType(J_Fileselect), "J_Fileselect.bmp")> Public Class J_Fileselect : Implements J_Objekt

    ''' <summary>
    ''' InitializeComponent must run before init, because init positions the child controls that the
    ''' designer code creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        init()
    End Sub

    ''' <summary>
    ''' Puts the text box at the top-left and the button on the same row, as tall as the text box.
    ''' Anordnen then sizes the pair to the 200-pixel default width.
    ''' </summary>
    Private Sub init()
        Me.Width = 200
        Me.TxtFilename.Left = 0
        Me.TxtFilename.Top = 0
        Me.BtnBrowse.Top = 0
        Me.BtnBrowse.Height = Me.TxtFilename.Height
        anordnen()
    End Sub

    <Category("Jaeger")> <Description("Gibt das Verzeichnis an in dem der Dialog startet.")> _
    <DefaultValue("")> Public Property Verzeichnis() As String
        Get
            Return strVerzeichnis
        End Get
        Set(ByVal Value As String)
            strVerzeichnis = Value
        End Set
    End Property
    <Category("Jaeger")> <Description("Gibt den Titel des Dialogs an.")> _
    <DefaultValue("")> Public Property Titel() As String
        Get
            Return strTitel
        End Get
        Set(ByVal Value As String)
            strTitel = Value
        End Set
    End Property
    <Category("Jaeger")> <Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist.")> _
    <DefaultValue("")> Public Property Standardwert() As String
        Get
            Return strStandardWert
        End Get
        Set(ByVal Value As String)
            strStandardWert = Value
        End Set
    End Property


    ''' <summary>
    ''' These flags let the J_Objekt methods decide whether this control joins each form-wide cycle.
    ''' All default to True, so a newly placed control takes part in everything.
    ''' </summary>
    Private blnBildAnzeigen As Boolean = True
    Private blnSpeichern As Boolean = True
    Private blnMerken As Boolean = True
    Private blnStandardSetzen As Boolean = True
    Private blnPfadBeimLadenUebernehmen As Boolean = True
    Private strStandardWert As String = ""
    ''' <summary>
    ''' Snapshot written by MerkeAktuelleWerte and read by SetzeGemerkteWerte and
    ''' EinstellungWurdeGeaendert. It stays empty until the first snapshot.
    ''' </summary>
    Private strMerker As String = ""
    Private strTitel As String = ""
    Private strFilter As String = ""
    Private strVerzeichnis As String = ""

    <Category("Jaeger")> <Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird.")> _
    <DefaultValue(True)> Property Speichern() As Boolean
        Get
            Return blnSpeichern
        End Get
        Set(ByVal Value As Boolean)
            blnSpeichern = Value
        End Set
    End Property
    <Category("Jaeger")> <Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird.")> _
     <DefaultValue(True)> Property SetzeStandard() As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(ByVal Value As Boolean)
            blnStandardSetzen = Value
        End Set
    End Property
    <Category("Jaeger")> <Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird.")> _
    <DefaultValue(True)> Property Merken() As Boolean
        Get
            Return blnMerken
        End Get
        Set(ByVal Value As Boolean)
            blnMerken = Value
        End Set
    End Property
    <Category("Jaeger")> <Description("Gibt an ob beim Laden das Startverzeichnis auf den geladenen Pfad festgelegt wird.")> _
    <DefaultValue(True)> Property PfadBeimLadenUebernehmen() As Boolean
        Get
            Return blnPfadBeimLadenUebernehmen
        End Get
        Set(ByVal Value As Boolean)
            blnPfadBeimLadenUebernehmen = Value
        End Set
    End Property
    <Category("Jaeger")> <Description("Bestimmt, welche Dateien Angezeigt werden sollen. Der Filter muss in folgendem Format angegeben werden:Messwertdatei (*.dat)|*.dat")> _
    <DefaultValue("")> Property Filter() As String
        Get
            Return strFilter
        End Get
        Set(ByVal Value As String)
            strFilter = Value
        End Set
    End Property
    <Category("Jaeger")> <Description("Gibt den gewählten Dateinamen mit komplettem Pfad zurück.")> _
    <DefaultValue("")> <Browsable(False)> ReadOnly Property Filename() As String
        Get
            ' There is no backing field: the value is whatever the text box holds, including text
            ' typed in by hand.
            Return TxtFilename.Text
        End Get

    End Property
    <Category("Jaeger")> <Description("Gibt an, ob rechts neben dem Text ein Ordner-Symbol erscheint.")> _
    <DefaultValue(True)> Property BildAnzeigen() As Boolean
        Get
            Return Me.blnBildAnzeigen
        End Get
        Set(ByVal Value As Boolean)
            blnBildAnzeigen = Value
            ' The button shows either the icon held by PicIcon or a "..." caption, never both.
            If blnBildAnzeigen Then
                Me.BtnBrowse.Image = Me.PicIcon.Image
                Me.BtnBrowse.Text = ""
            Else
                Me.BtnBrowse.Image = Nothing
                Me.BtnBrowse.Text = "..."
            End If
        End Set
    End Property

    Private Sub BtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click
        ' The dialog settings are copied from the properties on every click, so a change to Titel,
        ' Filter or Verzeichnis takes effect on the next browse.
        SfdBrowse.Title = Me.strTitel
        SfdBrowse.Filter = Me.strFilter
        SfdBrowse.InitialDirectory = Me.strVerzeichnis
        If SfdBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' WertGeaendert fires only when the user confirms a path that differs from the current
            ' one. Picking the same file or cancelling the dialog raises nothing.
            If Not Me.TxtFilename.Text = SfdBrowse.FileName Then
                Me.TxtFilename.Text = SfdBrowse.FileName
                RaiseEvent WertGeaendert(Me, Me.TxtFilename.Text)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the control exactly one text box tall and gives the button the right edge. For
    ''' example, with Width 200 and a 24-pixel button, the text box gets 176 and the button starts
    ''' at x=176.
    ''' </summary>
    Private Sub Anordnen()
        Me.Height = Me.TxtFilename.Height
        Me.TxtFilename.Width = Me.Width - Me.BtnBrowse.Width
        Me.BtnBrowse.Left = Me.TxtFilename.Width
    End Sub
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' The text box is offered the new height first. If it keeps its own height, Anordnen
        ' resizes the control back to match it.
        Me.TxtFilename.Height = Me.Height
        anordnen()
        MyBase.OnResize(e)
    End Sub
    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        If Me.blnMerken Then Me.strMerker = Me.TxtFilename.Text
    End Sub

    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        If Me.blnMerken Then
            Me.TxtFilename.Text = Me.strMerker
            ' Copying the path into the dialog's FileName makes the next browse start from the
            ' restored file.
            If Me.blnPfadBeimLadenUebernehmen Then Me.SfdBrowse.FileName = Me.TxtFilename.Text
        End If
    End Sub

    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        If Me.blnStandardSetzen Then
            Me.TxtFilename.Text = Me.strStandardWert
            If Me.blnPfadBeimLadenUebernehmen Then Me.SfdBrowse.FileName = Me.TxtFilename.Text
        End If
    End Sub


    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        ' A fresh CancelEventArgs on each call lets a VorSpeichereKomponente handler skip saving
        ' just this control by setting Cancel.
        Dim e As New System.ComponentModel.CancelEventArgs
        If Me.blnSpeichern Then
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, e)
            If Not e.Cancel Then
                Verwaltung.FuegeWertAnInt(TxtFilename.Text, "")
            End If
        End If
    End Sub

    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        Dim e As New System.ComponentModel.CancelEventArgs
        If Me.blnSpeichern Then
            RaiseEvent VorLadeKomponente(Me, Verwaltung, e)
            If Not e.Cancel Then
                ' strStandardWert is passed along with the target as the fallback for the read.
                ' NachLadeKomponente is raised only when the load was not cancelled.
                Verwaltung.LeseWertAusInt(Me.TxtFilename.Text, Me.strStandardWert, "")
                If Me.blnPfadBeimLadenUebernehmen Then Me.SfdBrowse.FileName = Me.TxtFilename.Text
                RaiseEvent NachLadeKomponente(Me, Verwaltung)
            End If
        End If
    End Sub

    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        ' CBool is needed because IIf returns Object under Option Strict. When Merken is off
        ' nothing is assigned, so the function returns the Boolean default False.
        If Me.blnMerken Then EinstellungWurdeGeaendert = CBool(IIf(Me.TxtFilename.Text = Me.strMerker, False, True))
    End Function

    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        ' The current text is compared with what the read leaves in strVergleichswert. When
        ' Speichern is off, the empty Else leaves the result at False.
        Dim strVergleichswert As String = ""
        If Me.blnSpeichern Then
            Verwaltung.LeseWertAusInt(strVergleichswert, Me.strStandardWert, "")
            SetupWurdeGeaendert = CBool(IIf(Me.TxtFilename.Text = strVergleichswert, False, True))
        Else

        End If

    End Function

    Private Sub TxtFilename_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFilename.TextChanged
        ' The tooltip carries the full path, which can be longer than the visible width of the
        ' text box.
        Me.TtpTextbox.SetToolTip(TxtFilename, TxtFilename.Text)
    End Sub

    Public Event WertGeaendert(ByVal sender As Object, ByVal Wert As String)
    Public Event VorSpeichereKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As CancelEventArgs) Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As CancelEventArgs) Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.NachLadeKomponente
End Class
