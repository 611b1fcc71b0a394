' Extends the Windows Forms check box so that callers holding it as J_Objekt can remember,
' restore, reset, save and load its CheckState. Three flags gate the operations. Merken covers
' remembering, restoring and the changed-since-remembered test. SetzeStandard covers resetting to
' StandardWert. Speichern covers saving, loading and the comparison with stored setup data through
' a J_Verwaltung object. The state is written as its enum name under an empty key and parsed back
' with Enum.Parse, with the name of StandardWert passed as the fallback. Saving and loading each
' raise a cancelable event first, and a completed load then raises NachLadeKomponente.
Option Explicit On

Imports System.ComponentModel


<ToolboxBitmap(GetType(J_CheckBox), "J_CheckBox.bmp")> _
Public Class J_CheckBox
    Inherits CheckBox
    Implements J_Objekt

    Public Event VorSpeichereKomponente(ByVal Sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As CancelEventArgs) Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente(ByVal Sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As CancelEventArgs) Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente(ByVal Sender As Object, ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.NachLadeKomponente

    <Category("Jaeger")> _
    <Description("Gibt an ob diese Komponente beim Uebersetzten einbezogen wird.")> _
    <DefaultValue(True)> _
    Public Property Uebersetzen() As Boolean
        Get
            Return blnUebersetzen
        End Get
        Set(ByVal Value As Boolean)
            blnUebersetzen = Value
        End Set
    End Property
    Private blnUebersetzen As Boolean = True

    <Category("Jaeger")> _
    <Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird.")> _
    <DefaultValue(True)> _
    Public Property Speichern() As Boolean
        Get
            Return blnSpeichern
        End Get
        Set(ByVal Value As Boolean)
            blnSpeichern = Value
        End Set
    End Property
    Private blnSpeichern As Boolean = True

    <Category("Jaeger")> _
    <Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird.")> _
    <DefaultValue(True)> _
    Public Property SetzeStandard() As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(ByVal Value As Boolean)
            blnStandardSetzen = Value
        End Set
    End Property
    Private blnStandardSetzen As Boolean = True

    <Category("Jaeger")> _
    <Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird.")> _
    <DefaultValue(True)> _
    Public Property Merken() As Boolean
        Get
            Return blnMerken
        End Get
        Set(ByVal Value As Boolean)
            blnMerken = Value
        End Set
    End Property
    Private blnMerken As Boolean = True

    <Category("Jaeger")> _
    <Description( _
     "Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt " _
     & "wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist." _
    )> _
    <DefaultValue(GetType(System.Windows.Forms.CheckState), "Unchecked")> _
    Public Property StandardWert() As System.Windows.Forms.CheckState
        Get
            Return cstStandardWert
        End Get
        Set(ByVal Value As System.Windows.Forms.CheckState)
            cstStandardWert = Value
        End Set
    End Property
    Private cstStandardWert As CheckState = CheckState.Unchecked
    ''' <summary>
    ''' Snapshot taken by MerkeAktuelleWerte. Until the first snapshot it holds Unchecked, so a
    ''' restore or change test before then compares against Unchecked.
    ''' </summary>
    Private cstMerker As CheckState = CheckState.Unchecked

    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        If blnMerken Then
            cstMerker = Me.CheckState
        End If
    End Sub

    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        If blnMerken Then
            Me.CheckState = cstMerker
        End If
    End Sub

    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        If blnStandardSetzen Then
            Me.CheckState = cstStandardWert
        End If
    End Sub

    ''' <summary>
    ''' When Speichern is on, VorSpeichereKomponente handlers can set Cancel to skip the write.
    ''' Otherwise the state name, e.g. "Indeterminate", is handed to Verwaltung.FuegeWertAnInt with
    ''' an empty key.
    ''' </summary>
    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        If blnSpeichern Then
            Dim e As New CancelEventArgs
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, e)
            If Not e.Cancel Then
                Verwaltung.FuegeWertAnInt(Me.CheckState.ToString, "")
            End If
        End If
    End Sub

    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        If blnSpeichern Then
            Dim e As New CancelEventArgs
            RaiseEvent VorLadeKomponente(Me, Verwaltung, e)
            If Not e.Cancel Then
                Dim strWert As String = ""
                ' The name of StandardWert is passed as the fallback. The text placed in strWert
                ' must be a CheckState name such as "Checked", or Enum.Parse throws.
                ' NachLadeKomponente fires only after a load that was not cancelled.
                Verwaltung.LeseWertAusInt(strWert, cstStandardWert.ToString, "")
                Me.CheckState = CType(System.Enum.Parse(GetType(CheckState), strWert), CheckState)

                RaiseEvent NachLadeKomponente(Me, Verwaltung)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when Merken is on and the current state differs from the snapshot. With
    ''' Merken off the function falls through and returns False.
    ''' </summary>
    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        If blnMerken Then
            EinstellungWurdeGeaendert = IIf(Me.CheckState = cstMerker, False, True)
        End If
    End Function

    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        If blnSpeichern Then
            Dim strWert As String = ""
            Verwaltung.LeseWertAusInt(strWert, cstStandardWert.ToString, "")
            ' Both sides are compared as integers, so a current Checked (1) against a stored
            ' "Indeterminate" (2) gives True. The read uses the same fallback as loading. With
            ' Speichern off nothing is read and the function returns False.
            Return IIf(CType(Me.CheckState, Integer) = CType(System.Enum.Parse(GetType(CheckState), strWert), Integer), False, True)
        Else
        End If
    End Function

End Class
