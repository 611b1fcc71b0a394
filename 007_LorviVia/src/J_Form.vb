Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Basisform aller LorviVia-Dialoge: OK- und Abbrechen-Button unten rechts, Merken der Werte
''' aller J_-Komponenten beim Anzeigen und Zurücksetzen bei Abbrechen über die gemeinsame
''' Verwaltung claSetup, Sprache (Englisch) und Hilfe mit F1.
''' </summary>
Public Class J_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Art der Speicherung einer Form; 0 ist der Standard.
    ''' </summary>
    Public Enum enumSpeicherung
        ''' <summary>
        ''' Numbering starts at 1, so the field's initial 0 (the standard) matches none of the three
        ''' names.
        ''' </summary>
        Aus = 1
        Keine = 2
        Kalibrierung = 3
    End Enum

    ''' <summary>
    ''' Eine Verwaltung für alle Forms: jede J_Form trägt sich hier ein.
    ''' </summary>
    Public Shared WithEvents claSetup As New J_Verwaltung
    ''' <summary>
    ''' Shared, so one handler can follow the manager's loads for all forms without holding an
    ''' instance; claSetup_NachLade relays it.
    ''' </summary>
    Public Shared Event NachLade(ByVal Verwaltung As J_Verwaltung)
    ''' <summary>
    ''' Raised by the Englisch setter after the button texts have been switched.
    ''' </summary>
    Public Event SpracheGeaendert(ByVal Verwaltung As J_Verwaltung)

    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents BtnAbbrechen As System.Windows.Forms.Button

    ''' <summary>
    ''' Each gap in pixels serves twice in ButtonsAnordnen: the distance from the right edge and the
    ''' space between Abbrechen and OK.
    ''' </summary>
    Private intButtonAbstandRechts As Integer = 8
    Private intButtonAbstandUnten As Integer = 8
    Private blnOKVisible As Boolean = True
    Private blnAbbrechenVisible As Boolean = True
    Private blnSicherheitsabfrage As Boolean = False
    Private blnEnglisch As Boolean = False
    Private enuSpeicherung As enumSpeicherung = 0
    Private strHilfedatei As String = ""

    Public Sub New()
        MyBase.New()
        ' The buttons must exist before ButtonTexteSetzen and ButtonsAnordnen run below, as both
        ' use them.
        BtnOK = New System.Windows.Forms.Button
        BtnAbbrechen = New System.Windows.Forms.Button
        BtnOK.Name = "BtnOK"
        BtnAbbrechen.Name = "BtnAbbrechen"
        BtnOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnAbbrechen.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Controls.Add(BtnOK)
        Controls.Add(BtnAbbrechen)
        ' Enter and Esc go through the click handlers, so Esc also restores the remembered values.
        AcceptButton = BtnOK
        CancelButton = BtnAbbrechen
        ' Lets F1 reach OnKeyDown even while a child control has the focus.
        KeyPreview = True
        ButtonTexteSetzen()
        ButtonsAnordnen()
        ' Every J_Form constructed is added to the one shared manager, which is how
        ' SpeichereEinstellungen reaches all forms.
        claSetup.FuegeFormHinzu(Me)
    End Sub

    <Category("Jaeger"), DefaultValue(8)> _
    Public Property ButtonAbstandRechts() As Integer
        Get
            Return intButtonAbstandRechts
        End Get
        Set(ByVal Value As Integer)
            intButtonAbstandRechts = Value
            ButtonsAnordnen()
        End Set
    End Property

    <Category("Jaeger"), DefaultValue(8)> _
    Public Property ButtonAbstandUnten() As Integer
        Get
            Return intButtonAbstandUnten
        End Get
        Set(ByVal Value As Integer)
            intButtonAbstandUnten = Value
            ButtonsAnordnen()
        End Set
    End Property

    <Category("Jaeger"), DefaultValue(True)> _
    Public Property OKVisible() As Boolean
        Get
            Return blnOKVisible
        End Get
        Set(ByVal Value As Boolean)
            blnOKVisible = Value
            ' ButtonsAnordnen does not consult this flag, so a hidden OK button keeps its place
            ' next to Abbrechen.
            BtnOK.Visible = Value
            ButtonsAnordnen()
        End Set
    End Property

    <Category("Jaeger"), DefaultValue(True)> _
    Public Property AbbrechenVisible() As Boolean
        Get
            Return blnAbbrechenVisible
        End Get
        Set(ByVal Value As Boolean)
            blnAbbrechenVisible = Value
            BtnAbbrechen.Visible = Value
            ' With Abbrechen hidden, ButtonsAnordnen skips its slot and OK moves to the right
            ' edge.
            ButtonsAnordnen()
        End Set
    End Property

    ''' <summary>
    ''' Fragt bei Abbrechen nach, bevor geänderte Werte verworfen werden.
    ''' </summary>
    <Category("Jaeger"), DefaultValue(False)> _
    Public Property Sicherheitsabfrage() As Boolean
        Get
            Return blnSicherheitsabfrage
        End Get
        Set(ByVal Value As Boolean)
            blnSicherheitsabfrage = Value
        End Set
    End Property

    <Category("Jaeger"), DefaultValue(False)> _
    Public Property Englisch() As Boolean
        Get
            Return blnEnglisch
        End Get
        Set(ByVal Value As Boolean)
            blnEnglisch = Value
            ButtonTexteSetzen()
            RaiseEvent SpracheGeaendert(claSetup)
        End Set
    End Property

    <Category("Jaeger")> _
    Public Property Speicherung() As enumSpeicherung
        Get
            Return enuSpeicherung
        End Get
        Set(ByVal Value As enumSpeicherung)
            enuSpeicherung = Value
        End Set
    End Property

    ''' <summary>
    ''' Name der Hilfedatei im Programmordner (mit oder ohne Endung), die F1 öffnet.
    ''' </summary>
    <Category("Jaeger"), DefaultValue("")> _
    Public Property Hilfedatei() As String
        Get
            Return strHilfedatei
        End Get
        Set(ByVal Value As String)
            strHilfedatei = Value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property Setup() As J_Verwaltung
        Get
            ' Every form returns the same shared instance.
            Return claSetup
        End Get
    End Property

    ''' <summary>
    ''' Speichert die Einstellungen aller eingetragenen Forms.
    ''' </summary>
    Public Function SpeichereEinstellungen(Optional ByVal Dateiname As String = "", Optional ByVal AnzeigenDialog As Boolean = False) As Boolean
        ' Delegates to the shared manager, so all registered forms are saved, not only this one.
        Return claSetup.SpeichereEinstellungen(Dateiname, AnzeigenDialog)
    End Function

    Private Shared Sub claSetup_NachLade(ByVal Verwaltung As J_Verwaltung) Handles claSetup.NachLade
        RaiseEvent NachLade(Verwaltung)
    End Sub

    Private Sub ButtonTexteSetzen()
        BtnOK.Text = "OK"
        ' Only the cancel text depends on the language; OK reads the same in both.
        BtnAbbrechen.Text = If(blnEnglisch, "Cancel", "Abbrechen")
    End Sub

    Private Sub ButtonsAnordnen()
        ' Example with the 290×205 client area of FrmBeispiel, gaps of 8 and 75×23 buttons: right
        ' = 282, top = 205 − 8 − 23 = 174, Abbrechen at x = 207, then right = 199 and OK at x =
        ' 124.
        Dim intRechts As Integer = ClientSize.Width - intButtonAbstandRechts
        ' Both buttons share the top computed from BtnOK's height, so they stay in one row.
        Dim intOben As Integer = ClientSize.Height - intButtonAbstandUnten - BtnOK.Height
        If blnAbbrechenVisible Then
            BtnAbbrechen.Location = New Point(intRechts - BtnAbbrechen.Width, intOben)
            intRechts = BtnAbbrechen.Left - intButtonAbstandRechts
        End If
        BtnOK.Location = New Point(intRechts - BtnOK.Width, intOben)
    End Sub

    Protected Overrides Sub OnClientSizeChanged(ByVal e As EventArgs)
        MyBase.OnClientSizeChanged(e)
        ' A derived constructor that sets ClientSize lands here, moving the buttons from where the
        ' base constructor put them to the new corner.
        ButtonsAnordnen()
    End Sub

    ''' <summary>
    ''' Nach dem automatischen Skalieren beim Laden stehen die Buttons wieder unten rechts.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ButtonsAnordnen()
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        ' The snapshot is taken each time the form becomes visible, so Abbrechen only undoes
        ' changes made since the last showing.
        If Visible Then claSetup.MerkeAktuelleWerte(Me)
    End Sub

    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOK.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        ' For a form shown without ShowDialog, setting DialogResult does not close it; Hide keeps
        ' the instance and its registration for the next showing.
        If Not Modal Then Hide()
    End Sub

    Private Sub BtnAbbrechen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAbbrechen.Click
        ' The question is only asked when it is switched on and the manager finds values changed
        ' since the snapshot; any answer but Yes leaves the dialog open with its values.
        If blnSicherheitsabfrage AndAlso claSetup.EinstellungWurdeGeaendert(Me) Then
            If MsgBox(If(blnEnglisch, "Discard the changed values?", "Sollen die geänderten Werte verworfen werden?"), _
                      MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Text) <> MsgBoxResult.Yes Then Return
        End If
        ' Restores the snapshot before the result is set, so the caller sees the old values on
        ' Cancel.
        claSetup.SetzeGemerkteWerte(Me)
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        If Not Modal Then Hide()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Other keys, and F1 without a help file, are left for normal handling.
        If e.KeyCode <> Keys.F1 OrElse strHilfedatei = "" Then Return
        e.Handled = True
        ' Only the program folder is searched, because GetFileName drops any folder part: "hilfe"
        ' finds "hilfe.chm" or "hilfe.pdf", and when several files match, the one GetFiles lists
        ' first is opened.
        Dim strDateien() As String = Directory.GetFiles(Application.StartupPath, Path.GetFileName(strHilfedatei) & "*")
        If strDateien.Length > 0 Then
            Process.Start(strDateien(0))
        Else
            MsgBox(If(blnEnglisch, "The help file was not found: ", "Die Hilfedatei wurde nicht gefunden: ") & strHilfedatei, MsgBoxStyle.Information, Text)
        End If
    End Sub

End Class
