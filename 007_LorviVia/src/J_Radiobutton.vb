' Adapts RadioButton to the same J_Objekt passes, with Checked as its only state.
' MerkeAktuelleWerte copies Checked into blnMerker, and SetzeGemerkteWerte or SetzeStandardWerte
' write blnMerker or blnStandardWert back. The save, load and compare methods exchange the state
' with a J_Verwaltung as the text "True" or "False". Saving and loading both depend on Speichern
' and can be cancelled by VorSpeichereKomponente or VorLadeKomponente handlers. No change event of
' its own is raised; changes show only through the base CheckedChanged.
Imports System.ComponentModel
<ToolboxBitmap(GetType(J_RadioButton), "J_RadioButton.bmp")> Public Class J_RadioButton
    Inherits RadioButton
    Implements J_Objekt
    ''' <summary>
    ''' These four flags are True by default. Speichern gates save, load and the setup comparison,
    ''' Merken gates the snapshot, restore and its comparison, and SetzeStandard gates the reset.
    ''' Uebersetzen is only stored here.
    ''' </summary>
    Private blnSpeichern As Boolean = True
    Private blnUebersetzen As Boolean = True
    Private blnMerken As Boolean = True
    Private blnStandardSetzen As Boolean = True
    ''' <summary>
    ''' blnStandardWert is the Checked state used for resetting and as the fallback when loading;
    ''' blnMerker is the snapshot from MerkeAktuelleWerte.
    ''' </summary>
    Private blnStandardWert As Boolean = False
    Private blnMerker As Boolean = False
    Public Event VorSpeichereKomponente As J_Objekt.VorSpeichereKomponenteEventHandler Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente As J_Objekt.VorLadeKomponenteEventHandler Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente As J_Objekt.NachLadeKomponenteEventHandler Implements J_Objekt.NachLadeKomponente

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

    ' Speichern-Eigenschaft
    '-----------------------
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

    ' SetzeStandard-Eigenschaft
    '--------------------------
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
    <Category("Jaeger"), DefaultValue(False), _
    Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist.")> _
    Public Property StandardWert() As Boolean
        Get
            Return blnStandardWert
        End Get
        Set(ByVal Value As Boolean)
            blnStandardWert = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
    End Sub

    ' Programminterne Methode zum Sichern der aktuellen Werte (blnMerker)
    '--------------------------------------------------------------------
    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        ' With Merken off the snapshot is not taken, and blnMerker keeps its earlier value, False
        ' at first.
        If blnMerken Then blnMerker = Checked
    End Sub


    ' Programminterne Methode für Rücksetzen
    '----------------------------------------
    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        ' With AutoCheck on, setting Checked to True also clears the other radio buttons in the
        ' same container, so if several members of a group restore True, the last one set stays
        ' checked.
        If blnMerken Then Checked = blnMerker
    End Sub

    ' Programminterne Methode zum Setzen von Standardwerten
    '-------------------------------------------------------
    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        ' Works like restoring, with StandardWert as the source, and is subject to the same
        ' AutoCheck effect on sibling buttons.
        If blnStandardSetzen Then Checked = blnStandardWert
    End Sub

    ' Programminterne Methode zum Speichern von Einstellungen
    '---------------------------------------------------------
    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        If blnSpeichern Then
            Dim pE As New System.ComponentModel.CancelEventArgs
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, pE)
            If Not pE.Cancel Then
                ' Boolean.ToString gives "True" or "False" regardless of culture, which is the
                ' form LadeEinstellungen parses back.
                Verwaltung.FuegeWertAnInt(Checked.ToString, "")
            End If
        End If
    End Sub

    ' Programminterne Methode zum Laden von Einstellungen
    '-----------------------------------------------------
    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        If blnSpeichern Then
            Dim pE As New System.ComponentModel.CancelEventArgs
            RaiseEvent VorLadeKomponente(Me, Verwaltung, pE)
            If Not pE.Cancel Then
                Dim strWert As String
                strWert = ""
                ' strWert receives the stored text; StandardWert goes along as text in the same
                ' "True"/"False" form that SpeichereEinstellungen writes.
                Verwaltung.LeseWertAusInt(strWert, blnStandardWert.ToString, "")
                ' CBool accepts "True" or "False" in any case, or numeric text; any other stored
                ' text makes it throw InvalidCastException.
                Checked = CBool(strWert)
                ' Here NachLadeKomponente is raised only when the load was not cancelled.
                RaiseEvent NachLadeKomponente(Me, Verwaltung)
            End If
        End If
    End Sub

    ' Programminterne Methode zur Prüfung, ob Einstellung gegenüber gemerkten Einstellungen abweicht
    '-------------------------------------------------------------------------------------------------
    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        ' IIf returns Object, which is why CBool wraps it. A snapshot of False with Checked True
        ' gives True. With Merken off the result stays False.
        If blnMerken Then EinstellungWurdeGeaendert = CBool(IIf(Checked = blnMerker, False, True))
    End Function

    ' Programminterne Methode zur Prüfung, ob Einstellung gegenüber Setupdatei abweicht
    '-----------------------------------------------------------------------------------
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        If blnSpeichern Then
            Dim strWert As String
            strWert = ""
            ' Reads into a local variable, leaving Checked untouched. The text is parsed by the
            ' same CBool rules as in LadeEinstellungen. With Speichern off the result is False.
            Verwaltung.LeseWertAusInt(strWert, blnStandardWert.ToString, "")
            SetupWurdeGeaendert = CBool(IIf(Checked = CBool(strWert), False, True))
        Else
        End If
    End Function
End Class
