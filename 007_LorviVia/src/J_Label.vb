' A standard label extended to take part in the parent form's snapshot, reset, save and load
' cycles through J_Objekt, with the label's Text as its only value. Each cycle has its own flag
' (Merken, SetzeStandard, Speichern), all True by default, and save and load share Speichern.
' MerkeAktuelleWerte must run before SetzeGemerkteWerte or EinstellungWurdeGeaendert, since both
' rely on strMerker. Save and load raise cancelable Vor events first, and NachLadeKomponente
' follows only a load that went ahead.
Option Strict On
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.ComponentModel.Design.ComponentDesigner

<ToolboxBitmap(GetType(J_Label), "J_Label.bmp")> Public Class J_Label : Inherits System.Windows.Forms.Label : Implements J_Objekt
    Private blnSpeichern As Boolean = True
    Private blnMerken As Boolean = True
    Private blnStandardSetzen As Boolean = True
    Private blnUebersetzen As Boolean = True
    ''' <summary>
    ''' Fallback text used by SetzeStandardWerte and passed to every read from Verwaltung.
    ''' </summary>
    Private strStandardWert As String = ""
    ''' <summary>
    ''' Text captured by MerkeAktuelleWerte. It stays empty until the first snapshot, so restoring
    ''' before then clears the label.
    ''' </summary>
    Private strMerker As String = ""

    <Category("Jaeger")> <Description("Gibt an ob diese Komponente beim Uebersetzten einbezogen wird.")> _
    <DefaultValue(True)> Property Uebersetzen() As Boolean
        Get
            Return blnUebersetzen
        End Get
        Set(ByVal Value As Boolean)
            blnUebersetzen = Value
        End Set
    End Property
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
    <Category("Jaeger")> <Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist.")> _
    <DefaultValue("")> Property StandardWert() As String
        Get
            Return strStandardWert
        End Get
        Set(ByVal Value As String)
            strStandardWert = Value
        End Set
    End Property
    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        If Me.blnMerken Then Me.strMerker = Me.Text
    End Sub

    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        If Me.blnMerken Then Me.Text = Me.strMerker
    End Sub

    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        ' There is no dialog path to keep in step, so reset and restore change only Text.
        If Me.blnStandardSetzen Then Me.Text = Me.strStandardWert
    End Sub

    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        ' The Vor event gets a fresh CancelEventArgs on each call, so a handler's Cancel applies
        ' to this save only.
        Dim e As New System.ComponentModel.CancelEventArgs
        If Me.blnSpeichern Then
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, e)
            If Not e.Cancel Then
                Verwaltung.FuegeWertAnInt(Me.Text, "")
            End If
        End If
    End Sub

    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        Dim e As New System.ComponentModel.CancelEventArgs
        If Me.blnSpeichern Then
            RaiseEvent VorLadeKomponente(Me, Verwaltung, e)
            If Not e.Cancel Then
                ' The label's own Text is the target of the read, with strStandardWert as the
                ' fallback.
                Verwaltung.LeseWertAusInt(Me.Text, Me.strStandardWert, "")
                RaiseEvent NachLadeKomponente(Me, Verwaltung)
            End If
        End If
    End Sub

    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        ' CBool is needed because IIf returns Object under Option Strict. With Merken off the
        ' function returns False, so a label left out of snapshots never reports a change.
        If Me.blnMerken Then EinstellungWurdeGeaendert = CBool(IIf(Me.Text = Me.strMerker, False, True))
    End Function

    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        Dim strVergleichswert As String = ""
        If Me.blnSpeichern Then
            ' The current Text is compared with what the read leaves in strVergleichswert, with
            ' strStandardWert passed as the fallback. With Speichern off the result stays False.
            Verwaltung.LeseWertAusInt(strVergleichswert, Me.strStandardWert, "")
            SetupWurdeGeaendert = CBool(IIf(Me.Text = strVergleichswert, False, True))
        Else

        End If

    End Function

    Public Event VorSpeichereKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As CancelEventArgs) Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As CancelEventArgs) Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.NachLadeKomponente
End Class
